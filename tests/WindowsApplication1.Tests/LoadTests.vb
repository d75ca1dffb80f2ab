Imports System.Drawing
Imports System.IO
Imports WindowsApplication1.Tests.Ui

''' <summary>
''' Checks how choosing a class in the class box loads its WMI instances into the class list: one
''' group per instance, one row per property, the row colours, the status counts and the Export
''' button. Each test writes its own data with UseWmiData, so other tests cover an unknown class, an
''' instance without properties, the timeout box and the Stop button of the progress window.
''' </summary>
Public Class LoadTests
    ''' <summary>
    ''' Two Win32_BIOS instances. The first has a Name and one property of each kind checked,
    ''' including an empty string and a property with no value. The second has only a Caption and no
    ''' Name.
    ''' </summary>
    Private Const Bios As String =
        "[Win32_BIOS]" & vbLf &
        "Name : String = First" & vbLf &
        "Words : String[] = a|b" & vbLf &
        "Shorts : UInt16[] = 3|5" & vbLf &
        "Bytes : Byte[] = 1|2" & vbLf &
        "Longs : UInt32[] = 7|8" & vbLf &
        "Flag : Boolean = True" & vbLf &
        "Empty : String =" & vbLf &
        "Missing : UInt32" & vbLf &
        "[Win32_BIOS]" & vbLf &
        "Caption : String = no name"

    ''' <summary>
    ''' Gives one "group header | property: value" string per row, in list order.
    ''' </summary>
    Private Shared Function RowsOf(ByVal list As ListView) As String()
        Return list.Items.Cast(Of ListViewItem).Select(Function(r) r.Group.Header & " | " & r.Text & ": " & r.SubItems(1).Text).ToArray()
    End Function

    <Fact>
    Sub PickingAClassLoadsOneGroupPerInstanceAndOneRowPerProperty()
        OnUiThread(Sub()
                       Dim window = NewMainWindow()
                       UseWmiData(Bios)
                       ClassBox(window).SelectedItem = "BIOS"
                       Dim list = ClassList(window)
                       Dim path = "\\" & Environment.MachineName & "\root\cimv2:Win32_BIOS"
                       ' Rows follow the data's property order, and a group is headed by its Name
                       ' or, without one, by the object's path. String, UInt16 and Byte arrays
                       ' show each element followed by a space, the UInt32 array shows its type
                       ' name, and Empty and Missing are hidden.
                       Assert.Equal({"First | Name: First", "First | Words: a b ", "First | Shorts: 3 5 ", "First | Bytes: 1 2 ",
                                     "First | Longs: System.UInt32[]", "First | Flag: True", path & " | Caption: no name"}, RowsOf(list))
                       Assert.Equal({"First", path}, list.Groups.Cast(Of ListViewGroup).Select(Function(g) g.Header))
                       ' Colours alternate over all rows, not per group, so seven rows run Beige,
                       ' Bisque, … and end on Beige.
                       Assert.Equal({Color.Beige, Color.Bisque, Color.Beige, Color.Bisque, Color.Beige, Color.Bisque, Color.Beige},
                                    list.Items.Cast(Of ListViewItem).Select(Function(r) r.BackColor))
                       Assert.Equal("Groups: 2", window.ToolStripStatusLabel1.Text)
                       Assert.Equal("Entries: 9", window.ToolStripStatusLabel2.Text)
                       Assert.True(window.Button1.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Sub UncheckedHideItemsShowsPropertiesWithoutAValue()
        OnUiThread(Sub()
                       Dim window = NewMainWindow()
                       UseWmiData(Bios)
                       ' With the box unchecked, the two properties without a value appear in data
                       ' order after Flag, as rows 6 and 7.
                       CType(window.Controls("CheckBox_Not_Notning"), CheckBox).Checked = False
                       ClassBox(window).SelectedItem = "BIOS"
                       Dim rows = RowsOf(ClassList(window))
                       Assert.Equal(9, rows.Length)
                       Assert.Equal({"First | Empty: No Information available", "First | Missing: No Information available"}, rows.Skip(6).Take(2))
                   End Sub)
    End Sub

    <Fact>
    Sub AFailingQueryShowsCantGetDataAndLeavesExportOff()
        OnUiThread(Sub()
                       Dim window = NewMainWindow()
                       UseWmiData(Bios)
                       ' The data holds no Win32_Battery instance, so the query throws, and the
                       ' Error box shows the exception's message after its own text.
                       Dim shown = Answering(Sub() ClassBox(window).SelectedItem = "Battery", "OK")
                       Assert.Equal({"Error: Can't get data on this OS: Invalid class"}, shown)
                       Assert.Equal(0, ClassList(window).Items.Count)
                       Assert.Equal("Groups: 0", window.ToolStripStatusLabel1.Text)
                       Assert.False(window.Button1.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Sub AnInstanceWithNoPropertiesShowsNoInformation()
        OnUiThread(Sub()
                       Dim window = NewMainWindow()
                       ' One instance with no property lines.
                       UseWmiData("[Win32_Bus]")
                       Dim shown = Answering(Sub() ClassBox(window).SelectedItem = "Bus", "OK")
                       Assert.Equal({"No Info: No Information available"}, shown)
                       Assert.Equal(1, ClassList(window).Groups.Count)
                       Assert.Equal(0, ClassList(window).Items.Count)
                   End Sub)
    End Sub

    <Fact>
    Sub TheTimeoutBoxEndsAQueryThatTakesLonger()
        OnUiThread(Sub()
                       Dim window = NewMainWindow()
                       ' A named pipe that nothing writes to: reading it waits until a writer comes.
                       Dim pipe = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
                       Process.Start("mkfifo", pipe).WaitForExit()
                       Environment.SetEnvironmentVariable("WMI_STAND_IN_DATA", pipe)
                       ' With 1 in the timeout box, the load gives up while the read still waits,
                       ' within the 1 to 8 seconds asserted below.
                       window.NumericUpDown1.Value = 1
                       Dim started = Stopwatch.StartNew()
                       Dim shown = Answering(Sub() ClassBox(window).SelectedItem = "Bus", "OK")
                       Assert.Equal({"Error: Can't get data on this OS: Timed out"}, shown)
                       Assert.InRange(started.Elapsed.TotalSeconds, 1, 8)
                       ' Lets the stand-in's reading end, from another process.
                       Process.Start("sh", "-c "": > '" & pipe & "'""").WaitForExit()
                       File.Delete(pipe)
                   End Sub)
    End Sub

    <Fact>
    Sub StopEndsALoadAndKeepsTheRowsLoadedSoFar()
        OnUiThread(Sub()
                       Dim window = NewMainWindow()
                       ' Makes 1000 Bus instances named Bus 1 to Bus 1000, each with a Name and a
                       ' BusNum, so Stop can land in the middle of the load.
                       UseWmiData(String.Concat(Enumerable.Range(1, 1000).Select(Function(n) "[Win32_Bus]" & vbLf & "Name : String = Bus " & n & vbLf & "BusNum : UInt32 = " & n & vbLf)))
                       Using clickStop As New System.Windows.Forms.Timer With {.Interval = 10}
                           AddHandler clickStop.Tick, Sub()
                                                          Dim progress = Application.OpenForms.OfType(Of WindowsApplication1.Nalaganje).FirstOrDefault()
                                                          ' Waits for the progress window and for its bar to
                                                          ' reach 2, then stops the timer and presses Stop
                                                          ' once.
                                                          If progress Is Nothing OrElse progress.ProgressBar1.Value < 2 Then Return
                                                          clickStop.Stop()
                                                          progress.Button1.PerformClick()
                                                      End Sub
                           clickStop.Start()
                           ' Setting the selection runs the load before returning, so the timer
                           ' must already run, and its ticks come on this UI thread.
                           ClassBox(window).SelectedItem = "Bus"
                       End Using
                       Dim list = ClassList(window)
                       ' Stop keeps what was loaded: at least two groups, but fewer than all 1000.
                       Assert.InRange(list.Groups.Count, 2, 999)
                       Assert.Equal("Groups: " & list.Groups.Count, window.ToolStripStatusLabel1.Text)
                       Assert.Equal("Bus 2", list.Groups(1).Header)
                       Assert.Equal({"Name", "BusNum"}, list.Groups(1).Items.Cast(Of ListViewItem).Select(Function(r) r.Text))
                       Assert.Empty(Application.OpenForms.OfType(Of WindowsApplication1.Nalaganje))
                   End Sub)
    End Sub
End Class
