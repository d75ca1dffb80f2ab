''' <summary>
''' About window, opened by the About category of Form1: the program's name and version.
''' </summary>
Public Class Oprog

    Private Sub Oprog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = Form1.Standardni_Naslov
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub
End Class
