''' <summary>Mouse readout, chart click and the Marker menu, type panel and lists.</summary>
<Collection("Ui")>
Public Class MarkerTests
    ''' <summary>
    ''' The main form is shared by every test in the "Ui" collection, so each test starts from
    ''' Ui.NewJob and leaves the chart type as it found it.
    ''' </summary>
    Private ReadOnly m As Mr_Smith = Ui.Main
    Private ReadOnly u As New UTL1

    ''' <summary>The R and X (or G and B) that the Mouse Position box shows.</summary>
    Private Function Readout(ByRef unit As String) As Double()
        ' The last space-separated token is the unit and the first is the real part. The imaginary
        ' part is what follows the first token plus two characters in the text joined without
        ' spaces, with the unit cut off. For a text like "25 +j0 Ω" the joined string is "25+j0Ω",
        ' Mid starts at 2 + 3 = 5, giving "0Ω", and then "0".
        Dim p() As String = Split(Trim(m.MouseMarker.Text), " ")
        unit = p(p.Length - 1)
        Return New Double() {u.KMG(p(0)), u.KMG(Mid(Join(p, ""), Len(p(0)) + 3).Replace(unit, ""))}
    End Function

    <Fact>
    Public Sub MousePositionShowsOhmsOnImpedanceChartAndSiemensOnAdmittanceChart()
        Ui.NewJob()
        Dim unit As String = ""
        Ui.Run(Sub()
                   ' One third of the radius left of the centre is Γ = -1/3, that is 25 Ω on Zo = 50.
                   Dim px As Integer = CInt(Scale.Xo - Scale.radius / 3), py As Integer = CInt(Scale.Yo)
                   ' The screen y axis grows downward, so the imaginary part of Γ takes the
                   ' opposite sign of the pixel offset.
                   Dim g As Double = (px - Scale.Xo) / Scale.radius, gi As Double = -(py - Scale.Yo) / Scale.radius
                   Dim d As Double = (1 - g) ^ 2 + gi ^ 2
                   ' z = Zo(1 + Γ)/(1 − Γ) split into parts. With Γ = −1/3 + j0: d = 16/9, r = 50
                   ' · (8/9)/(16/9) = 25 and x = 0. CInt rounds the pixel, so r is only near 25,
                   ' which is why it is checked by range.
                   Dim r As Double = 50 * (1 - g * g - gi * gi) / d, x As Double = 50 * 2 * gi / d
                   ' Ui.Raise calls the control's protected OnMouseMove by name, as a real mouse
                   ' move would.
                   Ui.Raise(m.MainWindow, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, px, py, 0))
                   Dim v() As Double = Readout(unit)
                   Assert.Equal("Ω", unit)
                   Assert.InRange(r, 24, 26)
                   Assert.Equal(r, v(0), 1)
                   Assert.Equal(x, v(1), 1)
                   ' On the admittance chart the same pixel must read the conductance of that
                   ' impedance, r/(r² + x²), about 1/25 = 0.04 S.
                   m.Y_chart.PerformClick()
                   Ui.Raise(m.MainWindow, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, px, py, 0))
                   v = Readout(unit)
                   Assert.Equal("S", unit)
                   Assert.Equal(r / (r * r + x * x), v(0), 4)
                   ' Switches back so the shared form is left on the impedance chart.
                   m.Z_chart.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub ClickOnChartOffersMouseValueAndOkAddsMarker()
        Ui.NewJob()
        Dim offered As String = ""
        ' The answer is registered before the click, because the click opens the SetMarker dialog
        ' and Ui.Run only returns once it has been handled.
        Ui.Answer(Of SetMarker)(Sub(d)
                                    offered = d.Zvalue.Text
                                    d.OK_button.PerformClick()
                                End Sub)
        Ui.Run(Sub()
                   Dim e As New MouseEventArgs(MouseButtons.Left, 1, CInt(Scale.Xo - Scale.radius / 3), CInt(Scale.Yo), 0)
                   Ui.Raise(m.MainWindow, "OnMouseDown", e)
               End Sub)
        ' The pixel is rounded, so only the leading digit of about 25 Ω and the unit are checked.
        Assert.StartsWith("2", offered)
        Assert.EndsWith("Ω", offered)
        ' Pressing OK fills marker slot 0, and the list gains a line that starts with its number "
        ' 0: ".
        Assert.True(Mkr(0, 0).Check)
        Assert.InRange(Ui.Z(0).Re, 24, 26)
        Assert.Equal(1, m.MarkerList.Items.Count)
        Assert.StartsWith(" 0: 2", CStr(m.MarkerList.Items(0)))
    End Sub

    <Fact>
    Public Sub MarkerMenusTakeUnitSuffixesAndEmptyBoxesOnlyBeep()
        Ui.NewJob()
        Ui.AddMarker("25", "0")
        Ui.AddMarker("20m", "-20m", m.Pset_Y)
        Ui.AddMarker("500m", "90", m.Pset_S11)
        Ui.AddMarker("4.7k", "-1k")
        ' Four markers fill slots 0 to 3, and LastMarker holds the top index, not the count.
        Assert.Equal(3, LastMarker)
        Assert.Equal(25, Ui.Z(0).Re, 6)
        Assert.Equal(25, Ui.Z(1).Re, 6)
        Assert.Equal(25, Ui.Z(1).Im, 6)
        Assert.Equal(0, Mkr(0, 2).Re, 9)
        Assert.Equal(0.5, Mkr(0, 2).Im, 9)
        Assert.Equal(4700, Ui.Z(3).Re, 6)
        Assert.Equal(-1000, Ui.Z(3).Im, 6)
        Dim stayed As Boolean
        Ui.Answer(Of SetMarker)(Sub(d)
                                    d.ZRe.Text = "" : d.ZIm.Text = ""
                                    d.OK_button.PerformClick()
                                    ' With both boxes empty, OK leaves the dialog open. Cancel
                                    ' then closes it without adding a fifth marker.
                                    stayed = d.Visible
                                    d.Cansel_Button.PerformClick()
                                End Sub)
        Ui.Run(Sub() m.Pset_Z.PerformClick())
        Assert.True(stayed)
        Assert.Equal(3, LastMarker)
        Assert.Equal(4, m.MarkerList.Items.Count)
    End Sub

    <Fact>
    Public Sub SweepMarkerIsSetFrequencyByFrequencyWithEnterAndOkWaitsForAll()
        ' Three frequencies: OK stays disabled until every frequency has its value, and one marker
        ' holds all three.
        Ui.NewJob(3)
        Dim okBefore, okAfter, stayed As Boolean
        Ui.Answer(Of SetMarker)(
            Sub(d)
                For k As Integer = 0 To 2
                    ' The OR collects whether OK was ever enabled before a frequency's Set, so a
                    ' single enabled moment fails the test.
                    okBefore = okBefore Or d.OK_button.Enabled
                    d.frequency.ClearSelected()
                    d.frequency.SetSelected(k, True)
                    d.ZRe.Text = CStr(10 * (k + 1)) : d.ZIm.Text = "5"
                    d.SET_Button.PerformClick()
                    ' OK pressed after only the first frequency must not close the dialog.
                    If k = 0 Then d.OK_button.PerformClick() : stayed = d.Visible
                Next
                okAfter = d.OK_button.Enabled
                d.OK_button.PerformClick()
            End Sub)
        Ui.Run(Sub() m.Pset_Z.PerformClick())
        Assert.False(okBefore)
        Assert.True(stayed)
        Assert.True(okAfter)
        For k As Integer = 0 To 2
            ' Ui.Z(0, k) is marker 0 at frequency k, expected 10, 20, 30 + j5.
            Assert.Equal(10.0 * (k + 1), Ui.Z(0, k).Re, 6)
            Assert.Equal(5, Ui.Z(0, k).Im, 6)
        Next
        Assert.Equal(1, m.MarkerList.Items.Count)
    End Sub

    <Fact>
    Public Sub EraseMarkerAsksFirstAndLaterMarkersMoveUp()
        Ui.NewJob()
        Ui.AddMarker("10", "0") : Ui.AddMarker("20", "0") : Ui.AddMarker("30", "0")
        Ui.Run(Sub() m.MarkerList.SelectedIndex = 1)
        ' Ui.Answer(DialogResult) answers the next confirmation box. Cancel must leave all three
        ' markers.
        Ui.Answer(DialogResult.Cancel)
        Ui.Run(Sub() m.EraseMarker.PerformClick())
        Assert.Equal(2, LastMarker)
        Ui.Answer(DialogResult.OK)
        Ui.Run(Sub() m.EraseMarker.PerformClick())
        Assert.Equal(1, LastMarker)
        ' After slot 1 is erased, the 30 Ω marker moves down from slot 2 into slot 1.
        Assert.Equal(30, Ui.Z(1).Re, 6)
        Assert.Equal(2, m.MarkerList.Items.Count)
        ' The moved marker names its new slot, and the freed top slot is unset.
        Assert.Equal(1, Mkr(0, 1).Operand)
        Assert.False(Mkr(0, 2).Check)
        ' The Delete key does the same for the active marker.
        Ui.Answer(DialogResult.OK)
        Ui.Run(Sub()
                   m.MarkerList.SelectedIndex = 0
                   ' Both key events are raised, as a real key press would send.
                   Ui.Raise(m, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                   Ui.Raise(m, "OnKeyUp", New KeyEventArgs(Keys.Delete))
               End Sub)
        Assert.Equal(0, LastMarker)
        Assert.Equal(30, Ui.Z(0).Re, 6)
        Assert.Single(m.MarkerList.Items)
    End Sub

    <Fact>
    Public Sub EditMarkerChangesActiveMarkerAndCancelRestoresIt()
        Ui.NewJob()
        Ui.AddMarker("10", "0") : Ui.AddMarker("20", "0")
        Ui.Run(Sub() m.MarkerList.SelectedIndex = 0)
        ' The first answer meets the confirmation box that comes before the edit dialog.
        Ui.Answer(DialogResult.OK)
        Ui.Answer(Of SetMarker)(Sub(d)
                                    d.ZRe.Text = "30" : d.ZIm.Text = "40"
                                    d.OK_button.PerformClick()
                                End Sub)
        Ui.Run(Sub() m.Edit_Marker.PerformClick())
        Assert.Equal(30, Ui.Z(0).Re, 6)
        Assert.Equal(40, Ui.Z(0).Im, 6)
        ' An edit replaces the active marker in place, so no slot is added.
        Assert.Equal(1, LastMarker)
        Ui.Answer(DialogResult.OK)
        Ui.Answer(Of SetMarker)(Sub(d)
                                    d.ZRe.Text = "70" : d.ZIm.Text = "0"
                                    d.SET_Button.PerformClick()
                                    ' Set followed by Cancel must restore the 30 + j40 written by
                                    ' the first edit.
                                    d.Cansel_Button.PerformClick()
                                End Sub)
        Ui.Run(Sub() m.Edit_Marker.PerformClick())
        Assert.Equal(30, Ui.Z(0).Re, 6)
        Assert.Equal(40, Ui.Z(0).Im, 6)
    End Sub

    <Fact>
    Public Sub MarkerTypePanelShowsTheListInEachForm()
        Ui.NewJob()
        Ui.AddMarker("25", "0")
        Dim item = Function() CStr(m.MarkerList.Items(0))
        Ui.Run(Sub()
                   ' Worked values for 25 Ω on Zo = 50: normalised z = 0.5 → "500m". Normalised y
                   ' = 2. Y = 1/25 = 40m S. Γ = (25 − 50)/75 = −1/3, that is 20·log10(1/3) =
                   ' −9.542 dB at 180°. SWR = (1 + 1/3)/(1 − 1/3) = 2.
                   Assert.Equal(" 0: 25 +j0 Ω", item())
                   ' The normalise selector is raised through OnClick, and each raise toggles
                   ' normalisation, so the second one turns it off again.
                   Ui.Raise(m.SelectNormarize, "OnClick", EventArgs.Empty)
                   Assert.Equal(" 0: 500m+j0 Ω", item())
                   m.SelectYmarker.PerformClick()
                   Assert.Equal(" 0: 2 +j0 S", item())
                   Ui.Raise(m.SelectNormarize, "OnClick", EventArgs.Empty)
                   Assert.Equal(" 0: 40m+j0 S", item())
                   m.SelectGmarker.PerformClick()
                   Assert.Equal(" 0: -9.542dB ∠ 180deg", item())
                   Ui.Raise(m.SelectReIm, "OnClick", EventArgs.Empty)
                   Assert.Equal(" 0: -333.3m+j0 U", item())
                   m.SelectSmarker.PerformClick()
                   Assert.StartsWith(" 0:  2U ∠ 180deg", item())
                   ' Going back to Z must show the plain, un-normalised form again.
                   m.SelectZmarker.PerformClick()
                   Assert.Equal(" 0: 25 +j0 Ω", item())
               End Sub)
    End Sub

    <Fact>
    Public Sub ListSelectionSetsActiveMarkerAndDisplayFrequency()
        Ui.NewJob(3)
        ' Marker 0 comes first, so the per-frequency marker built next lands in slot 1 with 20,
        ' 21, 22 Ω.
        Ui.AddMarker("10", "0")
        Ui.Answer(Of SetMarker)(Sub(d)
                                    For k As Integer = 0 To 2
                                        d.frequency.ClearSelected()
                                        d.frequency.SetSelected(k, True)
                                        d.ZRe.Text = CStr(20 + k) : d.ZIm.Text = "0"
                                        d.SET_Button.PerformClick()
                                    Next
                                    d.OK_button.PerformClick()
                                End Sub)
        Ui.Run(Sub() m.Pset_Z.PerformClick())
        Ui.Run(Sub()
                   m.MarkerList.SelectedIndex = 0
                   Assert.Equal(0, ActiveMarker)
                   ' Choosing a frequency in the main list sets Active_frq and redraws the marker
                   ' list for that frequency, so marker 1 reads 22 at index 2 and 20 at index 0.
                   m.frequency.SelectedIndex = 2
                   Assert.Equal(2, Active_frq)
                   Assert.StartsWith(" 1: 22 ", CStr(m.MarkerList.Items(1)))
                   m.frequency.SelectedIndex = 0
                   Assert.StartsWith(" 1: 20 ", CStr(m.MarkerList.Items(1)))
               End Sub)
    End Sub
End Class
