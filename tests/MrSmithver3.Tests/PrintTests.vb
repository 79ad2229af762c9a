Imports System.Diagnostics
Imports System.IO
Imports System.Linq

''' <summary>File > Page setup, Print preview and Print, to the PDF printer that stubs/printer.sh sets up.</summary>
<Collection("Ui")>
Public Class PrintTests
    Private ReadOnly m As Mr_Smith = Ui.Main

    <Fact>
    Public Sub PageSetupPreviewAndPrintWriteTheChartPageWithItsMarkerList()
        Ui.NewJob()
        ' Two markers must both appear in the marker list printed under the chart.
        Ui.AddMarker("25", "0")
        Ui.AddMarker("50", "50")
        Dim setup As String = ""
        Ui.Answer(Of Form)(Sub(d)
                               setup = d.Text
                               ' Ui.Press finds the dialog button by its text.
                               Ui.Press(d, "OK")
                           End Sub)
        Ui.Run(Sub() m.PageSetup.PerformClick())
        Assert.Equal("Page Setup", setup)
        ' The preview draws its pages while it is shown; printing afterwards must print.
        Ui.Answer(Of PrintPreviewDialog)(Sub(d)
                                             ' The message loop is pumped for two seconds so the
                                             ' preview dialog can render its pages before it is
                                             ' closed.
                                             Dim until As Date = Now.AddSeconds(2)
                                             Do
                                                 Application.DoEvents()
                                             Loop While Now < until
                                             d.Close()
                                         End Sub)
        Ui.Run(Sub() m.PrintPreview.PerformClick())
        ' The page counter is back at 0 after the preview, so the real print that follows starts
        ' from the first page.
        Assert.Equal(0, PrintPageCount)
        Dim pdfs As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' Taken a second early so a PDF stamped within the same second still counts as new.
        Dim before As Date = Now.AddSeconds(-1)
        Ui.Answer(Of Form)(Sub(d) Ui.Press(d, "OK"))
        Ui.Run(Sub() m.HardCopy.PerformClick())
        Dim pdf As FileInfo = Nothing
        ' Polls for up to 30 seconds, since the printer writes the PDF asynchronously.
        For i As Integer = 1 To 60
            If Directory.Exists(pdfs) Then
                pdf = New DirectoryInfo(pdfs).GetFiles("*.pdf").Where(Function(f) f.LastWriteTime > before).FirstOrDefault()
            End If
            If pdf IsNot Nothing Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Assert.NotNull(pdf)
        ' Gives the printer time to finish writing the file before it is read.
        Threading.Thread.Sleep(1000)
        ' The "-" argument makes pdftotext write the page text to standard output.
        Dim text As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf.FullName & """ -") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        Dim page As String = text.StandardOutput.ReadToEnd()
        text.WaitForExit()
        ' The page text begins with the job name, "new" for a fresh job.
        Assert.StartsWith("new", page)
        Assert.Contains("Mkr.No.", page)
        Assert.Contains("25 +j0", page)
        Assert.Contains("50 +j50", page)
    End Sub
End Class
