Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports WindowsApplication1.Tests.Ui

''' <summary>
''' Checks the notice that the update check adds to a new main window's title, against a local HTTP
''' server that serves a version file at one path and 404 everywhere else. A newer version adds the
''' notice, while an older version, a missing file or no server leaves the title as it is.
''' </summary>
Public Class UpdateCheckTests

    ''' <summary>
    ''' What the update check adds to the title of a new main window, once its worker has ended.
    ''' </summary>
    Private Shared Function NoticeAfterUpdateCheck(ByVal updateServer As String) As String
        Dim window = NewMainWindow(updateServer)
        Dim waited = Stopwatch.StartNew()
        ' IsBusy stays True until the worker's completion, posted to this UI thread, has run, so
        ' DoEvents must pump while waiting. After 20 seconds the title is read anyway.
        While window.BackgroundWorker_Verzija.IsBusy AndAlso waited.Elapsed.TotalSeconds < 20
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return window.Text.Substring(window.Standardni_Naslov.Length)
    End Function

    <Fact>
    Sub TheTitleGainsTheNoticeOnlyForANewerVersion()
        ' Port 0 lets the system pick a free port, and the listener is stopped again so
        ' HttpListener can take it.
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim url = "http://127.0.0.1:" & CType(free.LocalEndpoint, IPEndPoint).Port & "/"
        free.Stop()
        Dim version = "999.0.0"
        Using server As New HttpListener()
            server.Prefixes.Add(url)
            server.Start()
            Dim serving As New Thread(Sub()
                                          Try
                                              Do
                                                  Dim request = server.GetContext()
                                                  ' Only this path answers 200, with the current
                                                  ' version and a line break.
                                                  Dim found = request.Request.Url.AbsolutePath = "/download/ksi/version_ksi.txt"
                                                  request.Response.StatusCode = If(found, 200, 404)
                                                  Dim body = Encoding.ASCII.GetBytes(If(found, version & vbCrLf, ""))
                                                  request.Response.OutputStream.Write(body, 0, body.Length)
                                                  request.Response.Close()
                                              Loop
                                          Catch ex As Exception
                                              ' The listener was stopped.
                                          End Try
                                      End Sub)
            serving.IsBackground = True
            serving.Start()
            OnUiThread(Sub()
                           Assert.Equal("    [NEW version available: 999.0.0]", NoticeAfterUpdateCheck(url & "download/ksi/"))
                           ' The server reads version at each request, so this change applies to
                           ' the next check.
                           version = "0.0.1"
                           Assert.Equal("", NoticeAfterUpdateCheck(url & "download/ksi/"))
                           Assert.Equal("", NoticeAfterUpdateCheck(url & "nothing/here/"))
                       End Sub)
        End Using
        ' Nothing answers on the default closed port.
        OnUiThread(Sub() Assert.Equal("", NoticeAfterUpdateCheck("http://127.0.0.1:9/")))
    End Sub
End Class
