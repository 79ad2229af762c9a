Imports System.IO

''' <summary>The rules the chart and marker jobs rest on: units, conversions and table bounds.</summary>
<Collection("Ui")>
Public Class RuleTests
    ''' <summary>
    ''' KMG and GMK are the unit parser and formatter that the dialogs and marker texts rely on.
    ''' </summary>
    Private ReadOnly u As New UTL1

    <Fact>
    Public Sub KmgReadsUnitSuffixesAndRejectsText()
        ' Small results are scaled back up before comparing, so the 9-digit precision applies to
        ' the mantissa. The suffix case matters: "m" is milli and "M" is mega, and "U" is micro.
        Assert.Equal(1, u.KMG("1p") * 1000000000000.0, 9)
        Assert.Equal(4.7, u.KMG("4.7n") * 1000000000.0, 9)
        Assert.Equal(2.2, u.KMG("2.2U") * 1000000.0, 9)
        Assert.Equal(2, u.KMG("2m") * 1000.0, 9)
        Assert.Equal(2000000.0, u.KMG("2M"))
        ' A space between the number and the suffix is allowed.
        Assert.Equal(4700.0, u.KMG("4.7 k"))
        Assert.Equal(1500000000.0, u.KMG("1.5G"))
        Assert.Equal(-25.0, u.KMG("-25"))
        ' Empty text and text that does not start with a number both read as 0, not as an error.
        Assert.Equal(0.0, u.KMG(""))
        Assert.Equal(0.0, u.KMG("x5"))
        Assert.Equal(0.0, u.KMG("x55"))
        Assert.Equal(-5.0, u.KMG("-5"))
    End Sub

    <Fact>
    Public Sub GmkFormatsWithPrefixesAndFixedWidths()
        Assert.Equal("4.7m", u.GMK(0.0047))
        ' 1234567 comes back as 1.2345M, not 1.2346M, so extra digits are cut rather than rounded.
        Assert.Equal("1.2345M", u.GMK(1234567))
        ' A value with no prefix gets a trailing space in the prefix position, which the "50 " and
        ' "15 " texts elsewhere depend on.
        Assert.Equal("50 ", u.GMK(50))
        Assert.Equal("0 ", u.GMK(0))
        Assert.Equal("-333.3m", u.GMK(-1 / 3))
        Assert.Equal("1.5G", u.GMK(1500000000.0))
        Assert.Equal("100p", u.GMK(0.0000000001))
        ' 1234 shown with two decimals, right-aligned to a width of 8.
        Assert.Equal("   1.23k", u.GMK2(1234, 2, 8, False))
        Assert.Equal("  abc", u.RightStr("abc", 5))
        ' RightStr pads on the left, but a shorter width keeps the leftmost characters.
        Assert.Equal("ab", u.RightStr("abc", 2))
        Assert.Equal("abc  ", u.LeftStr("abc", 5))
        ' Centring "abc" in 8 puts the odd spare space on the left: 3 spaces before and 2 after.
        Assert.Equal("   abc  ", u.CentStr("abc", 8))
    End Sub

    <Fact>
    Public Sub ImpedanceAdmittanceReflectionAndSwrConversions()
        Ui.Run(Sub()
                   Dim c As New Mr_Smith_common, cal As New CalComp
                   Dim gx, gy, r, x As Double
                   Zo.Re = 50 : Zo.Im = 0
                   ' Zo is set before SetGeneralParametars, and the conversions below are worked
                   ' on Zo = 50.
                   c.SetGeneralParametars()
                   ' Γ = (150 − 50)/(150 + 50) = 0.5.
                   c.ZtoGamma(150, 0, gx, gy)
                   Assert.Equal(0.5, gx, 12)
                   c.ZtoGamma(50, 50, gx, gy)
                   Assert.Equal(0.2, gx, 12)
                   Assert.Equal(0.4, gy, 12)
                   c.GammatoZ(0.2, 0.4, r, x)
                   Assert.Equal(50, r, 9)
                   Assert.Equal(50, x, 9)
                   ' 1/(0.01 − j0.01) = (0.01 + j0.01)/0.0002 = 50 + j50 Ω.
                   c.YtoZ(0.01, -0.01, r, x)
                   Assert.Equal(50, r, 9)
                   Assert.Equal(50, x, 9)
                   Dim g As COMPLEX
                   g.Re = 0 : g.Im = 0.5
                   ' |Γ| = 0.5 gives SWR = 1.5/0.5 = 3. For |Γ| = 1 the division by zero is
                   ' replaced by the value 1e30.
                   Assert.Equal(3, c.GammatoSWR(g), 12)
                   g.Re = -1 : g.Im = 0
                   Assert.Equal(1.0E+30, c.GammatoSWR(g))
                   Assert.Equal(0.5, c.SWRtoGamma(3), 12)
                   ' Angles come out in degrees, with (−1, −1) in the third quadrant at −135°.
                   c.Rtheta(-1, -1, r, x)
                   Assert.Equal(Math.Sqrt(2), r, 12)
                   Assert.Equal(-135, x, 6)
                   c.XY(0.5, 90, r, x)
                   Assert.Equal(0, r, 9)
                   Assert.Equal(0.5, x, 9)
                   ' −1/(2π · 1e9 · 1e-12) = −159.155 Ω. At zero frequency the result is the fixed
                   ' value −1e99 instead of a division by zero.
                   Assert.Equal(-159.155, c.Xc_Bl(1000000000.0, 0.000000000001), 3)
                   Assert.Equal(-1.0E+99, c.Xc_Bl(0, 0.000000000001))
                   Assert.Equal(6.2832, c.Xl_Bc(1000000000.0, 0.000000001), 4)
                   ' A line of its own impedance leaves the load as it is.
                   Dim z As COMPLEX, zl As COMPLEX, zex As COMPLEX
                   z.Re = 50 : z.Im = 0 : zl.Re = 50
                   ' A matched line leaves 50 Ω unchanged whatever its length, here 0.123.
                   c.ConnectLine(z, zl, 0.123, 1000000000.0, zex)
                   Assert.Equal(50, zex.Re, 9)
                   Assert.Equal(0, zex.Im, 9)
                   Dim a As COMPLEX, b As COMPLEX
                   a.Re = 1 : a.Im = 2 : b.Re = 3 : b.Im = -4
                   ' (1 + 2j)/(3 − 4j) = (1 + 2j)(3 + 4j)/25 = (−5 + 10j)/25 = −0.2 + 0.4j. Cmpl
                   ' multiplies it back to 1 + 2j.
                   Dim q As COMPLEX = cal.Cdev(a, b)
                   Assert.Equal(-0.2, q.Re, 12)
                   Assert.Equal(0.4, q.Im, 12)
                   Dim p As COMPLEX = cal.Cmpl(q, b)
                   Assert.Equal(1, p.Re, 12)
                   Assert.Equal(2, p.Im, 12)
               End Sub)
    End Sub

    <Fact>
    Public Sub MarkerTableStopsAtSlot31AndDeletingTheOnlyMarkerLeavesItClear()
        Dim m As Mr_Smith = Ui.Main
        Ui.NewJob()
        Ui.AddMarker("25", "0")
        Ui.Run(Sub()
                   Dim mk As New Mr_Smith_Marker
                   ' Forty increments from slot 0 must stop at slot 31, not run past the table.
                   For i As Integer = 1 To 40
                       mk.IncrimentMrkIndex()
                   Next
                   Assert.Equal(31, LastMarker)
                   ' With slot 31 marked in use, the next marker entry is refused with a single
                   ' message, which the OK answer closes.
                   Mkr(0, 31).Check = True
               End Sub)
        Ui.Messages.Clear()
        Ui.Answer(DialogResult.OK)
        Ui.Run(Sub() m.Pset_Z.PerformClick())
        Assert.StartsWith("設定できるマーカの数は 31", Assert.Single(Ui.Messages))
        Ui.Run(Sub()
                   Dim mk As New Mr_Smith_Marker
                   ' Leaving only slot 0 active, deleting it must clear the table and set the
                   ' Clear status.
                   LastMarker = 0 : ActiveMarker = 0
                   mk.DeleteMarker()
                   Assert.Equal(0, LastMarker)
                   Assert.True(MkrSetSts.Clear)
                   Assert.False(Mkr(0, 0).Check)
                   Assert.False(mk.ChkAllFrqMkrSetting())
               End Sub)
    End Sub

    <Fact>
    Public Sub CursorTableTakes129CursorsThenRefusesMore()
        Dim m As Mr_Smith = Ui.Main
        Ui.NewJob()
        Ui.AddMarker("25", "0")
        Ui.Run(Sub()
                   ' Cursors of a kind that draws nothing fill slots 0 to 127.
                   For i As Integer = 0 To 127
                       ' Filling slots 0 to 127 with a kind that draws nothing leaves exactly one
                       ' free slot, 128, the 129th.
                       CsrRec(i).Operation = CsrNF
                   Next
                   LastCursor = 127
                   m.CircleConstR.PerformClick()
                   Assert.Equal(128, LastCursor)
                   Assert.Equal(CsrConstR, CsrRec(128).Operation)
                   ' Once the cursor takes slot 128, the enable flags read false, and the next two
                   ' clicks must leave slot 128 as it is.
                   Assert.False(Enable.Circle.ConstR)
                   Assert.False(Enable.Chart.SWRcursor.Draw)
                   m.CircleConstG.PerformClick()
                   m.DrawSWRCircle.PerformClick()
                   Assert.Equal(128, LastCursor)
                   Assert.Equal(CsrConstR, CsrRec(128).Operation)
               End Sub)
        Ui.Messages.Clear()
        Ui.Answer(DialogResult.OK)
        ' An import into the full table gives one message, answered with OK.
        Ui.Run(Sub() m.ImportCsrReIm.PerformClick())
        Assert.Equal("これ以上、カーソルを追加することはできません", Assert.Single(Ui.Messages))
        ' Erasing the R circle frees slot 128 and turns ConstR back on.
        Ui.Run(Sub() m.EraseCircleR.PerformClick())
        Assert.Equal(127, LastCursor)
        Assert.True(Enable.Circle.ConstR)
    End Sub

    <Fact>
    Public Sub BadMarkerCsvFilesAndDamagedSmtFilesGiveTheFileAccessMessageAndLoadNothing()
        Dim m As Mr_Smith = Ui.Main
        Ui.NewJob()
        Dim title As String = m.Text
        ' Each file breaks one rule: a count of 0, a count of 2001, a negative Zo, a negative
        ' frequency, more rows than the count, or a frequency written with a unit suffix, which is
        ' refused here even though KMG reads it.
        Dim bad() As String = {
            FileTests.Csv("count0.csv", "0", "50,0", "1000000000,50,0"),
            FileTests.Csv("count2001.csv", "2001", "50,0", "1000000000,50,0"),
            FileTests.Csv("zo.csv", "1", "-50,0", "1000000000,50,0"),
            FileTests.Csv("frq.csv", "2", "50,0", "1000000000,50,0", "-1,50,0"),
            FileTests.Csv("rows.csv", "1", "50,0", "1000000000,50,0", "2000000000,50,0"),
            FileTests.Csv("text.csv", "1", "50,0", "1G,50,0")}
        For Each f As String In bad
            Ui.Messages.Clear()
            FileTests.ImportMarkers(m.InportZ, f, True)
            Assert.Equal("ファイルアクセスに失敗しました", Assert.Single(Ui.Messages))
            ' A refused file must leave the title and the job name of the new job unchanged.
            Assert.Equal(title, m.Text)
            Assert.Equal("new", JobName)
        Next
        Dim smt As String = Path.Combine(Ui.Folder, "cut.smt")
        FileTests.MakeJob()
        FileTests.SaveAs(smt)
        ' Cutting the saved job to its first 200 characters makes loading it fail.
        File.WriteAllText(smt, File.ReadAllText(smt).Substring(0, 200))
        Ui.NewJob()
        Ui.Messages.Clear()
        ' AnswerFile supplies the path to the file dialog, and the OK answer closes the failure
        ' message.
        Ui.AnswerFile(smt)
        Ui.Answer(DialogResult.OK)
        Ui.Run(Sub() m.LoadMkrListFromFile.PerformClick())
        Assert.Equal("ファイルアクセスに失敗しました", Assert.Single(Ui.Messages))
        Assert.EndsWith(" [新規]", m.Text)
        Assert.Equal("new", JobName)
    End Sub

    <Fact>
    Public Sub ConditionDialogKeepsEntriesValidAndOffersOkOnlyForValidConditions()
        Dim m As Mr_Smith = Ui.Main
        Ui.NewJob()
        Dim okFor As New Collections.Generic.List(Of Boolean)
        Dim texts As New Collections.Generic.List(Of String)
        Ui.Answer(Of SetCondition)(
            Sub(d)
                d.FrqSweepMode.Checked = True
                ' A point count of 1 keeps OK disabled and 4 enables it, but the box then shows 5.
                Ui.Enter(d.PointFrq, "1")
                okFor.Add(d.OK_button.Enabled)
                Ui.Enter(d.PointFrq, "4")
                okFor.Add(d.OK_button.Enabled)
                texts.Add(Trim(d.PointFrq.Text))
                ' Out-of-range entries are replaced rather than kept: Zo −5 becomes "50 ", Ep 0
                ' becomes "1", and a start of 0 becomes "1 ".
                Ui.Enter(d.ZoReal, "-5") : texts.Add(d.ZoReal.Text)
                Ui.Enter(d.Ep, "0") : texts.Add(d.Ep.Text)
                Ui.Enter(d.StaFrq, "0") : texts.Add(d.StaFrq.Text)
                ' With the stop at 2G, a start of 3G is pulled down to "2G".
                Ui.Enter(d.StpFrq, "2G") : Ui.Enter(d.StaFrq, "3G") : texts.Add(d.StaFrq.Text)
                ' A frequency width of 0 turns sweep mode off, which the last okFor entry records.
                Ui.Enter(d.FrqWidth, "0")
                okFor.Add(d.FrqSweepMode.Checked)
                d.Cansel_Button.PerformClick()
            End Sub)
        Ui.Run(Sub() m.ChgCondition.PerformClick())
        Assert.Equal(New Boolean() {False, True, False}, okFor)
        Assert.Equal(New String() {"5", "50 ", "1", "1 ", "2G"}, texts)
        ' Cancel discards the dialog, so the system settings keep sweep off.
        Assert.False(Sys.FrqSweep)
    End Sub

    <Fact>
    Public Sub SettingsFileKeepsEveryValueInOrderAndAMissingFileLoadsNothing()
        Ui.Run(Sub()
                   Dim c As New Mr_Smith_common
                   ' The globals are saved here and restored at the end, because the shared form
                   ' keeps using them after this test.
                   Dim keep As ChartScreen = Scrn, keepSys As ChartSystem = Sys, keepZo As COMPLEX = Mr_Smith_common.Zo
                   Scrn.LocX = 12 : Scrn.LocY = 34 : Scrn.Width = 700 : Scrn.Height = 500 : Scrn.ChartWidth = 501 : Scrn.ChartHeight = 445
                   Sys.ChartType = 2 : Sys.CenterFrq = 3 : Sys.StartFrq = 2 : Sys.StopFrq = 4 : Sys.Point = 5 : Sys.FrqSweep = True
                   Mr_Smith_common.Zo.Re = 75 : Mr_Smith_common.Zo.Im = -5 : Ep = 2.5 : WindowsStateValue = True
                   Plot_Graph.color51 = Drawing.Color.Red
                   Assert.True(c.SaveParametar())
                   ' Everything is cleared before loading, so each value checked below can only
                   ' have come from the file.
                   Scrn = Nothing : Sys = Nothing : Mr_Smith_common.Zo = Nothing : Ep = 0 : WindowsStateValue = False
                   Plot_Graph.color51 = Drawing.Color.Black
                   Assert.True(c.LoadParametar())
                   Assert.Equal(New Integer() {12, 34, 700, 500, 501, 445}, New Integer() {Scrn.LocX, Scrn.LocY, Scrn.Width, Scrn.Height, Scrn.ChartWidth, Scrn.ChartHeight})
                   Assert.Equal(New Double() {2, 3, 2, 4, 5}, New Double() {Sys.ChartType, Sys.CenterFrq, Sys.StartFrq, Sys.StopFrq, Sys.Point})
                   Assert.True(Sys.FrqSweep)
                   Assert.Equal(75, Mr_Smith_common.Zo.Re)
                   Assert.Equal(-5, Mr_Smith_common.Zo.Im)
                   Assert.Equal(2.5, Ep)
                   Assert.True(WindowsStateValue)
                   Assert.Equal(Drawing.Color.Red.ToArgb(), Plot_Graph.color51.ToArgb())
                   ' The settings file sits in the working directory, and without it LoadParametar
                   ' returns False.
                   File.Delete("Mr_Smith.ini")
                   Assert.False(c.LoadParametar())
                   Scrn = keep : Sys = keepSys : Mr_Smith_common.Zo = keepZo : Ep = 1 : WindowsStateValue = False
                   Plot_Graph.color51 = Drawing.Color.Black
               End Sub)
    End Sub
End Class
