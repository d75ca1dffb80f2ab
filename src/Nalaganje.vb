''' <summary>
''' Progress window of the WMI load and the export in Form1. Both show it, update Label1 and
''' ProgressBar1, and dispose it when they end.
''' </summary>
Public Class Nalaganje

    ''' <summary>
    ''' Stop: both loops in Form1 test Ustavi between steps and end when it is True.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form1.Ustavi = True
    End Sub
End Class
