Imports System.Diagnostics
Imports System.IO
Imports System.Linq

''' <summary>Help > contents and Help > about.</summary>
<Collection("Ui")>
Public Class HelpTests
    Private ReadOnly m As Mr_Smith = Ui.Main

    <Fact>
    Public Sub ContentsOpensTheBuiltHelpFileInTheViewerAndAboutShowsTheVersion()
        ' A viewer that notes what it is asked to open stands in for xchm.
        Dim asked As String = Path.Combine(Ui.Folder, "asked.txt"), viewer As String = Path.Combine(Ui.Folder, "viewer.sh")
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & asked & """" & vbLf)
        Process.Start("chmod", "+x """ & viewer & """").WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        Ui.Run(Sub() m.Help_Mr_Smith.PerformClick())
        For i As Integer = 1 To 50
            If File.Exists(asked) Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Assert.Equal("Mr_Smith_33_help.chm", File.ReadAllText(asked).Trim())
        ' The build compiles the help page into that file beside the program.
        Dim chm() As Byte = File.ReadAllBytes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Mr_Smith_33_help.chm"))
        Assert.Equal("ITSF", Text.Encoding.ASCII.GetString(chm, 0, 4))
        Dim version As String = "", background As Boolean
        ' About shows its window without waiting for it.
        Ui.Run(Sub()
                   m.Info_Ver.PerformClick()
                   Application.DoEvents()
                   Dim d As Form_InfoVirsion = Application.OpenForms.OfType(Of Form_InfoVirsion)().Single()
                   version = d.VersionNo.Text
                   background = d.BackgroundImage IsNot Nothing
                   d.Button1.PerformClick()
               End Sub)
        Assert.Equal(Sys.Version, version)
        Assert.Equal("Nov.18.2018", Sys.Time_stamp)
        Assert.True(background)
    End Sub
End Class
