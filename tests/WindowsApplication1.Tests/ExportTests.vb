Imports System.IO
Imports WindowsApplication1.Tests.Ui

''' <summary>
''' Checks the export button (Button1) of a new main window on the sample data, answering its modal
''' windows with Answering. One export appends to a file that already holds text; the other cancels
''' the save dialog before and after an export, and no file appears or changes.
''' </summary>
Public Class ExportTests

    <Fact>
    Sub ExportAppendsEachGroupAndItsRowsToTheChosenFile()
        OnUiThread(Sub()
                       Dim window = NewMainWindow()
                       Dim file = Path.GetTempFileName()
                       IO.File.WriteAllText(file, "before")
                       window.SaveFileDialog1.FileName = file
                       ' "Save" answers the save dialog, whose title is checked below, and "OK"
                       ' answers the second modal window the export opens.
                       Dim shown = Answering(AddressOf window.Button1.PerformClick, "Save", "OK")
                       Assert.Equal("Export data to a text file", shown(0))
                       Dim written = IO.File.ReadAllText(file)
                       Dim header = vbCrLf & vbCrLf & "Intel(R) Core(TM) i5-8250U CPU @ 1.60GHz" & vbCrLf & "Name: Intel(R) Core(TM) i5-8250U CPU @ 1.60GHz" & vbCrLf & "DeviceID: CPU"
                       ' The export appends: the old text stays in front, then each group gets a
                       ' blank line, its header and one "Name: value" line per row.
                       Assert.StartsWith("before" & header & "0" & vbCrLf & "Manufacturer: GenuineIntel", written)
                       Assert.Contains("ProcessorId: BFEBFBFF000806EA" & header & "1" & vbCrLf, written)
                       Assert.EndsWith(vbCrLf & "ProcessorId: BFEBFBFF000806EA", written)
                       ' The lines are "before", then for each of the two processor groups a blank
                       ' line, the header and ten rows, so 1 + 2 * (2 + 10) = 25, with no line
                       ' break after the last row.
                       Assert.Equal(1 + 2 * (2 + 10), written.Split({vbCrLf}, StringSplitOptions.None).Length)
                       Assert.Empty(Application.OpenForms.OfType(Of WindowsApplication1.Nalaganje))
                   End Sub)
    End Sub

    <Fact>
    Sub CancellingTheExportWritesNothing()
        OnUiThread(Sub()
                       Dim window = NewMainWindow()
                       Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
                       window.SaveFileDialog1.InitialDirectory = folder
                       Dim shown = Answering(AddressOf window.Button1.PerformClick, "Cancel")
                       Assert.Equal({"Export data to a text file"}, shown)
                       Assert.Empty(Directory.GetFileSystemEntries(folder))
                       Assert.Empty(Application.OpenForms.OfType(Of WindowsApplication1.Nalaganje))
                       ' Cancelling after an export leaves the file that export wrote as it was.
                       Dim file = Path.Combine(folder, "export.txt")
                       window.SaveFileDialog1.FileName = file
                       Answering(AddressOf window.Button1.PerformClick, "Save", "OK")
                       Dim exported = IO.File.ReadAllText(file)
                       Answering(AddressOf window.Button1.PerformClick, "Cancel")
                       Assert.Equal(exported, IO.File.ReadAllText(file))
                   End Sub)
    End Sub
End Class
