Imports WindowsApplication1.Tests.Ui

''' <summary>
''' Checks the main window as the program opens it on the sample data: the category list (ListView2)
''' and its images, each category's class box, the About category, a selected row's value, the value
''' column's width on resize and the Exit button. Every test but the last takes a fresh window from
''' NewMainWindow, and the last starts the program through My.Application.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Sub StartOpensTheMainWindowWithProcessorLoaded()
        OnUiThread(Sub()
                       Dim window = NewMainWindow()
                       ' The title has no notice, since the update check points at a closed local
                       ' port.
                       Assert.Equal(window.Standardni_Naslov, window.Text)
                       ' There are nine categories and ten images, and the first category is
                       ' selected at start, which puts Processor in the class box.
                       Assert.Equal(9, window.ListView2.Items.Count)
                       Assert.Equal(10, window.ImageList1.Images.Count)
                       Assert.Equal({0}, window.ListView2.SelectedIndices.Cast(Of Integer))
                       Assert.Equal("Processor", ClassBox(window).SelectedItem)
                       Dim list = ClassList(window)
                       ' Both processor instances have the same Name, so the two groups share a
                       ' header. Ten rows each make the 20 items, and row 1 of the second group is
                       ' its DeviceID, CPU1.
                       Assert.Equal({"Intel(R) Core(TM) i5-8250U CPU @ 1.60GHz", "Intel(R) Core(TM) i5-8250U CPU @ 1.60GHz"}, list.Groups.Cast(Of ListViewGroup).Select(Function(g) g.Header))
                       Assert.Equal(20, list.Items.Count)
                       Assert.Equal("CPU1", list.Groups(1).Items(1).SubItems(1).Text)
                       Assert.Equal("Groups: 2", window.ToolStripStatusLabel1.Text)
                       Assert.Equal("Entries: 22", window.ToolStripStatusLabel2.Text)
                       Assert.True(window.Button1.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Sub EachCategoryFillsTheClassBoxWithItsClassesSorted()
        OnUiThread(Sub()
                       Dim window = NewMainWindow()
                       Dim box = ClassBox(window)
                       ' Category index: number of classes and the first of them in order.
                       Dim expected As New Dictionary(Of Integer, Tuple(Of Integer, String)) From {
                           {0, Tuple.Create(58, "1394Controller")}, {1, Tuple.Create(12, "DiskDrive")},
                           {2, Tuple.Create(16, "AssociatedProcessorMemory")}, {3, Tuple.Create(59, "Account")},
                           {4, Tuple.Create(15, "NetworkAdapter")}, {5, Tuple.Create(17, "Account")},
                           {6, Tuple.Create(69, "ClassicCOMApplicationClasses")}, {7, Tuple.Create(310, "1394Controller")}}
                       ' Index 8, the About category, is left out and tested below. Each class
                       ' list must already be in the current culture's case-insensitive order.
                       For Each category In expected
                           SelectOnly(window.ListView2, category.Key)
                           Dim names = box.Items.Cast(Of String).ToList()
                           Assert.Equal(category.Value.Item1, names.Count)
                           Assert.Equal(category.Value.Item2, names(0))
                           Assert.Equal(names.OrderBy(Function(n) n, StringComparer.CurrentCultureIgnoreCase), names)
                       Next
                   End Sub)
    End Sub

    <Fact>
    Sub AboutOpensOnTopAndLeavesTheListAsItIs()
        OnUiThread(Sub()
                       Dim window = NewMainWindow()
                       Dim names = ClassBox(window).Items.Cast(Of String).ToList()
                       ' Choosing About opens the About window and leaves the class box and list
                       ' holding the Processor load.
                       SelectOnly(window.ListView2, 8)
                       Dim about = Application.OpenForms.OfType(Of WindowsApplication1.Oprog).Single()
                       Assert.True(about.TopMost)
                       Assert.Equal(window.Standardni_Naslov, about.Label1.Text)
                       Assert.Equal(names, ClassBox(window).Items.Cast(Of String))
                       Assert.Equal("Processor", ClassBox(window).SelectedItem)
                       Assert.Equal(20, ClassList(window).Items.Count)
                       about.Button1.PerformClick()
                       Assert.True(about.IsDisposed)
                   End Sub)
    End Sub

    <Fact>
    Sub SelectingARowShowsItsValue()
        OnUiThread(Sub()
                       Dim window = NewMainWindow()
                       ' Row 3 belongs to the first processor group, and TextBox1 shows its value,
                       ' 4.
                       ClassList(window).Items(3).Selected = True
                       Assert.Equal("4", window.TextBox1.Text)
                   End Sub)
    End Sub

    <Fact>
    Sub ResizingGivesTheValueColumnTheRestOfTheWidth()
        OnUiThread(Sub()
                       Dim window = NewMainWindow()
                       window.Width = 1000
                       ' DoEvents lets the resize reach the list's layout before the widths are
                       ' read.
                       Application.DoEvents()
                       Dim list = ClassList(window)
                       ' Column 1 takes the list's width minus column 0 and 21 more, so a 900-wide
                       ' list with a 200-wide column 0 gives 679.
                       Assert.Equal(list.Width - list.Columns(0).Width - 21, list.Columns(1).Width)
                   End Sub)
    End Sub

    <Fact>
    Sub ExitEndsTheProgram()
        OnUiThread(Sub()
                       ' My.Application makes a new main window, as at start, not the last test's one.
                       Global.WindowsApplication1.My.MyProject.Forms.Form1 = Nothing
                       UseWmiData(Nothing)
                       Dim window As WindowsApplication1.Form1 = Nothing
                       ' The timer is made on this thread, so it ticks inside the message loop of
                       ' Application.Run below. By then My.Forms holds the window Run made, and
                       ' the single tick presses Exit (Button2) on it.
                       Using clickExit As New System.Windows.Forms.Timer With {.Interval = 100}
                           AddHandler clickExit.Tick, Sub()
                                                          clickExit.Stop()
                                                          window = Global.WindowsApplication1.My.MyProject.Forms.Form1
                                                          window.Button2.PerformClick()
                                                      End Sub
                           clickExit.Start()
                           ' Returns only when the program ends.
                           Global.WindowsApplication1.My.MyProject.Application.Run(New String() {})
                       End Using
                       Assert.True(window.IsDisposed)
                   End Sub)
    End Sub
End Class
