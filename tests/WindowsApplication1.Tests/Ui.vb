Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports MainWindow = WindowsApplication1.Form1

''' <summary>
''' Drives the program's windows from the tests: one UI thread for every test (My.Forms keeps one
''' set of default instances a thread), the main window as the program makes it, and answers to
''' the modal windows it opens.
''' </summary>
Module Ui
    Private ReadOnly Work As New BlockingCollection(Of Action)

    Sub New()
        Dim worker As New Thread(Sub()
                                     For Each job As Action In Work.GetConsumingEnumerable()
                                         job()
                                     Next
                                 End Sub)
        worker.IsBackground = True
        worker.SetApartmentState(ApartmentState.STA)
        worker.Start()
    End Sub

    ''' <summary>
    ''' Runs body on the UI thread and throws here what it threw there.
    ''' </summary>
    Sub OnUiThread(ByVal body As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim()
            Work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ExceptionDispatchInfo.Capture(ex)
                         End Try
                         done.Set()
                     End Sub)
            If Not done.Wait(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("The UI thread did not finish the test.")
        End Using
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>
    ''' Points the WMI stand-in at a data file holding text (the sample data when Nothing).
    ''' </summary>
    Sub UseWmiData(ByVal text As String)
        Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "wmi-sample.txt")
        If text IsNot Nothing Then
            file = Path.GetTempFileName()
            IO.File.WriteAllText(file, text)
        End If
        Environment.SetEnvironmentVariable("WMI_STAND_IN_DATA", file)
    End Sub

    ''' <summary>
    ''' A new main window (My.Forms' default instance), shown and so loaded as at start, on the
    ''' sample data, with its update check pointed at updateServer (a closed local port unless
    ''' given).
    ''' </summary>
    Function NewMainWindow(Optional ByVal updateServer As String = "http://127.0.0.1:9/") As MainWindow
        Global.WindowsApplication1.My.MyProject.Forms.Form1 = Nothing
        UseWmiData(Nothing)
        Dim window As MainWindow = Global.WindowsApplication1.My.MyProject.Forms.Form1
        window.Prog_Download_URL = updateServer
        window.Show()
        Application.DoEvents()
        Return window
    End Function

    Function ClassList(ByVal window As MainWindow) As ListView
        Return CType(window.Controls("ListView1"), ListView)
    End Function

    Function ClassBox(ByVal window As MainWindow) As ComboBox
        Return CType(window.Controls("ComboBox_Podkategorije"), ComboBox)
    End Function

    Sub SelectOnly(ByVal list As ListView, ByVal index As Integer)
        list.SelectedIndices.Clear()
        list.Items(index).Selected = True
    End Sub

    ''' <summary>
    ''' Runs action while answering each modal window it opens, in turn, with the button whose
    ''' text (without its "&") is the next of answers. Returns each window's title, and its message for a
    ''' message box, as "Title: message".
    ''' </summary>
    Function Answering(ByVal action As Action, ByVal ParamArray answers As String()) As List(Of String)
        Dim seen As New List(Of String)
        Dim answered As New HashSet(Of Form)
        Using timer As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       Dim modal As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal)
                                       If modal Is Nothing OrElse Not answered.Add(modal) Then Return
                                       Dim message As FieldInfo = modal.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       seen.Add(modal.Text & If(message Is Nothing, "", ": " & CStr(message.GetValue(modal))))
                                       Dim button As Button = FindButton(modal, answers(seen.Count - 1))
                                       modal.BeginInvoke(New Action(AddressOf button.PerformClick))
                                   End Sub
            timer.Start()
            action()
        End Using
        Return seen
    End Function

    Private Function FindButton(ByVal parent As Control, ByVal text As String) As Button
        For Each child As Control In parent.Controls
            If TypeOf child Is Button AndAlso child.Text.Replace("&", "") = text Then Return CType(child, Button)
            Dim found As Button = FindButton(child, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function
End Module
