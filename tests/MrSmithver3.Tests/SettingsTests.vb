Imports System.ComponentModel
Imports System.Diagnostics
Imports System.IO

''' <summary>Tool > Settings, File > Exit and Mr_Smith.ini.</summary>
<Collection("Ui")>
Public Class SettingsTests
    ''' <summary>
    ''' Ui.Main starts the program on first use and every test in the Ui collection gets the same
    ''' main form, so the global state these tests change carries over from test to test.
    ''' </summary>
    Private ReadOnly m As Mr_Smith = Ui.Main

    <Fact>
    Public Sub ChangeConditionsAsksFirstWhenWorkExistsThenAppliesAndClearsMarkers()
        ' A fresh single-frequency job at 1G, plus one marker, gives unsaved work, so changing the
        ' conditions has something to warn about.
        Ui.NewJob()
        Ui.AddMarker("25", "0")
        Dim stayed As Boolean
        ' Dialogs take the queued answers in the order they open: first the condition dialog, then
        ' a message box answered Cancel. With a 2G centre, OK leaves the dialog open, so Cancel
        ' closes it and the old frequency and marker must survive.
        Ui.Answer(Of SetCondition)(Sub(d)
                                       Ui.Enter(d.CtrFrq, "2G")
                                       d.OK_button.PerformClick()
                                       stayed = d.Visible
                                       d.Cansel_Button.PerformClick()
                                   End Sub)
        Ui.Answer(DialogResult.Cancel)
        Ui.Run(Sub() m.ChgCondition.PerformClick())
        Assert.True(stayed)
        Assert.True(Mkr(0, 0).Check)
        Assert.Equal(1000000000.0, frequency(0))
        ' Worked case: a centre of 300M and a width of 400M span 100M to 500M. Five points then
        ' step (500M-100M)/4 = 100M, and the centre 300M is index 2, which Active_frq must report.
        Ui.Answer(Of SetCondition)(Sub(d)
                                       d.FrqSweepMode.Checked = True
                                       Ui.Enter(d.StaFrq, "100M") : Ui.Enter(d.StpFrq, "300M")
                                       Ui.Enter(d.CtrFrq, "300M")
                                       Ui.Enter(d.FrqWidth, "400M")
                                       Ui.Enter(d.PointFrq, "5")
                                       Ui.Enter(d.ZoReal, "75") : Ui.Enter(d.ZoImag, "10") : Ui.Enter(d.Ep, "4")
                                       d.OK_button.PerformClick()
                                   End Sub)
        ' OK on the warning accepts losing the current work, which is why the marker must be
        ' unchecked afterwards.
        Ui.Answer(DialogResult.OK)
        Ui.Run(Sub() m.ChangeCondition.PerformClick())
        ' Lets the main window's timers redraw before the menu and list states are read.
        Ui.Pump(200)
        Assert.True(Sys.FrqSweep)
        Assert.Equal(5, Sys.Point)
        Assert.Equal(New Double() {100000000.0, 200000000.0, 300000000.0, 400000000.0, 500000000.0}, frequency)
        Assert.Equal(2, Active_frq)
        Assert.Equal(75, Mr_Smith_common.Zo.Re)
        Assert.Equal(10, Mr_Smith_common.Zo.Im)
        Assert.Equal(4, Ep)
        Assert.False(Mkr(0, 0).Check)
        Assert.EndsWith(" [新規]", m.Text)
        Assert.Equal(5, m.frequency.Items.Count)
        Assert.False(m.DrawQcursor.Enabled)
        ' Switching a single frequency to a sweep offers 3 points, which OK takes.
        Ui.NewJob()
        ' If OK does not close the dialog, Cancel closes it, so the step cannot block. Sys.Point
        ' then shows what OK kept.
        Ui.Answer(Of SetCondition)(Sub(d)
                                       d.FrqSweepMode.Checked = True
                                       d.OK_button.PerformClick()
                                       If d.Visible Then d.Cansel_Button.PerformClick()
                                   End Sub)
        Ui.Answer(DialogResult.OK)
        Ui.Run(Sub() m.ChangeCondition.PerformClick())
        Assert.Equal(3, Sys.Point)
    End Sub

    <Fact>
    Public Sub ColourSelectionOkAppliesTheColourAndCancelKeepsIt()
        Ui.NewJob()
        ' The colours are module-level state shared by all tests, so the original is put back at
        ' the end.
        Dim before As Drawing.Color = Plot_Graph.color21
        ' Cancelling the colour form must throw away the colour already picked in the colour
        ' dialog, even though the colour dialog itself was answered with OK.
        Ui.Answer(Of Form_ColorSet)(Sub(d)
                                        d.CHG_Ychart.PerformClick()
                                        d.Cansel_Button.PerformClick()
                                    End Sub)
        Ui.AnswerColor(Drawing.Color.Blue)
        Ui.Run(Sub() m.SelectColor.PerformClick())
        Assert.NotEqual(Drawing.Color.Blue.ToArgb(), Plot_Graph.color22.ToArgb())
        Dim shown As Drawing.Color, restarted As Boolean
        ' The picked colour must show in the form's sample panel before OK, and only OK copies it
        ' into the chart colour.
        Ui.Answer(Of Form_ColorSet)(Sub(d)
                                        d.CHG_Zchart.PerformClick()
                                        shown = d.Panel_Zchart.BackColor
                                        d.OK_Button.PerformClick()
                                        ' OK starts the main window's redraw timer.
                                        restarted = m.Timer1.Enabled
                                    End Sub)
        Ui.AnswerColor(Drawing.Color.Red)
        Ui.Run(Sub() m.SelectColor.PerformClick())
        Assert.Equal(Drawing.Color.Red.ToArgb(), shown.ToArgb())
        Assert.Equal(Drawing.Color.Red.ToArgb(), Plot_Graph.color21.ToArgb())
        Assert.True(restarted)
        Plot_Graph.color21 = before
    End Sub

    <Fact>
    Public Sub DefaultSettingsRestoreColoursScaleAndConditions()
        ' A five-point sweep with a non-zero Zo imaginary part, then a changed chart type, colour,
        ' scale and width, so every value the default command resets starts away from its default.
        Ui.NewJob(5, "10")
        Ui.AddMarker("25", "0")
        Ui.Run(Sub()
                   m.Y_chart.PerformClick()
                   Plot_Graph.color21 = Drawing.Color.Red
                   SCL(1) = 2
                   m.Width = 800
               End Sub)
        ' No to the save prompt, after which the condition dialog opens already filled with the
        ' defaults. The Zo text is expected with a trailing space.
        Ui.Answer(DialogResult.No)
        Ui.Answer(Of SetCondition)(Sub(d)
                                       Assert.False(d.FrqSweepMode.Checked)
                                       Assert.Equal("50 ", d.ZoReal.Text)
                                       Assert.Equal("1G", d.CtrFrq.Text)
                                       d.OK_button.PerformClick()
                                   End Sub)
        Ui.Run(Sub() m.DefoultScreen.PerformClick())
        Ui.Pump(200)
        Assert.Equal(Drawing.Color.Green.ToArgb(), Plot_Graph.color21.ToArgb())
        Assert.Equal(Drawing.Color.DarkOrange.ToArgb(), Plot_Graph.color22.ToArgb())
        Assert.Equal(New Double() {0.333333333333333, 1, 3}, SCL)
        Assert.Equal(0, Sys.ChartType)
        Assert.Equal(640, m.Width)
        Assert.Equal(1, Sys.Point)
        Assert.Equal(1000000000.0, frequency(0))
        Assert.Equal(0, Mr_Smith_common.Zo.Im)
        Assert.False(Mkr(0, 0).Check)
        Assert.EndsWith(" [新規]", m.Text)
    End Sub

    <Fact>
    Public Sub ExitAndClosingAskToSaveUnsavedWorkAndCancelKeepsTheProgram()
        Ui.NewJob()
        Ui.AddMarker("25", "0")
        ' Ctrl+C is no menu shortcut, so it does not start Exit.
        Dim key As Reflection.MethodInfo = GetType(Form).GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Ui.Run(Sub() Assert.False(CBool(key.Invoke(m, New Object() {New Message(), Keys.Control Or Keys.C}))))
        ' Clears earlier prompts so that the count of 2 holds only the Exit prompt and the closing
        ' prompt.
        Ui.Messages.Clear()
        Ui.Answer(DialogResult.Cancel)
        Ui.Run(Sub() m.All_End.PerformClick())
        Dim closing As New CancelEventArgs
        Ui.Answer(DialogResult.Cancel)
        ' Raising OnClosing directly runs the close path without Windows. Cancel on the prompt
        ' must set e.Cancel and keep the window shown.
        Ui.Run(Sub() Ui.Raise(m, "OnClosing", closing))
        Assert.True(closing.Cancel)
        Assert.Equal(2, Ui.Messages.Count)
        Assert.All(Ui.Messages, Sub(t) Assert.Contains("保存しますか", t))
        Assert.True(m.Visible)
    End Sub

    ''' <summary>
    ''' The bash script enters folder $1 and starts $2 under mono in the background. w polls the
    ''' root window list up to 80 times, half a second apart, for a title matching its pattern, then
    ''' waits one more second. Return goes to the window matching Z0 and ctrl+q to the main window,
    ''' and the script then waits for the program to end.
    ''' </summary>
    Private Const Script As String =
        "cd ""$1"" && mono ""$2"" & p=$!" & vbLf &
        "w() { for i in $(seq 80); do id=$(xwininfo -root -children | grep ""$1"" | awk '{print $1}'); [ -n ""$id"" ] && break; sleep 0.5; done; sleep 1; }" & vbLf &
        "w 'Z0'; xdotool key --window $id Return" & vbLf &
        "w 'Mr.Smith \['; xdotool key --window $id ctrl+q" & vbLf &
        "wait $p" & vbLf

    <Fact>
    Public Sub ExitWritesWindowChartZoFrequenciesAndColoursThatTheNextStartReadsBack()
        ' A program started in its own display and folder, from an ini of non-default values.
        Dim dir As String = Path.Combine(Ui.Folder, "exit")
        Directory.CreateDirectory(dir)
        Dim ini() As String = {"100,50,700,500,501,445", "1", "0.333333333333333,1,3", "75,0",
                               "3000000000,2000000000,2000000000,1,0,#FALSE#", "2", "#FALSE#",
                               "-65536,-16776961,-8355712,-8355712,-16777077,-16777077,-16777077,-16777216"}
        File.WriteAllLines(Path.Combine(dir, "Mr_Smith.ini"), ini)
        File.WriteAllText(Path.Combine(dir, "exit.sh"), Script)
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MrSmithver3.exe")
        ' xvfb-run -a picks a free display, and the program runs as its own process because its
        ' exit path ends the process it runs in.
        Dim p As Process = Process.Start(New ProcessStartInfo("xvfb-run", "-a bash exit.sh """ & dir & """ """ & exe & """") With {
            .UseShellExecute = False, .WorkingDirectory = dir})
        ' Each wait in the script can take up to 80 × 0.5 s + 1 s = 41 s, and there are two, so 82
        ' s fits inside the 90 s limit.
        Assert.True(p.WaitForExit(90000), "the program did not end")
        ' The condition dialog centres the one frequency between start and stop; all else comes back.
        ini(4) = "2000000000,2000000000,2000000000,1,0,#FALSE#"
        Assert.Equal(ini, File.ReadAllLines(Path.Combine(dir, "Mr_Smith.ini")))
    End Sub
End Class
