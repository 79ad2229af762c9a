''' <summary>Cursor menu circles, chart types and the SWR and Q cursors of the Chart menu.</summary>
<Collection("Ui")>
Public Class CursorTests
    ''' <summary>
    ''' Every test in this class shares this one main window, so each test begins with Ui.NewJob.
    ''' </summary>
    Private ReadOnly m As Mr_Smith = Ui.Main

    <Fact>
    Public Sub ConstantCirclesThroughActiveMarkerAndTheirEraseItems()
        Ui.NewJob()
        ' With a single marker, every circle drawn below is recorded against marker 0.
        Ui.AddMarker("25", "25")
        ' The three arrays line up by index, so draws(i), erases(i) and ops(i) all refer to the
        ' same cursor kind: R, G, X, B, then the conjugate point.
        Dim draws() As MenuItem = {m.CircleConstR, m.CircleConstG, m.CircleConstX, m.CircleConstB, m.ConjugatePoint}
        Dim erases() As MenuItem = {m.EraseCircleR, m.EraseCircleG, m.EraseCircleX, m.EraseCircleB, m.EraseConj}
        Dim ops() As Integer = {CsrConstR, CsrConstG, CsrConstX, CsrConstB, CsrConj}
        For i As Integer = 0 To 4
            ' The index is copied on each pass so that the lambda captures this pass's value and
            ' not the shared loop variable.
            Dim k As Integer = i
            Ui.Run(Sub() draws(k).PerformClick())
            ' Cursors fill CsrRec in order from slot 0, so after the i-th draw LastCursor is i.
            Assert.Equal(i, LastCursor)
            Assert.Equal(ops(i), CsrRec(i).Operation)
            Assert.Equal(0, CsrRec(i).MkrNum)
        Next
        ' The erase flags are read only after 300 ms of pumped messages.
        Ui.Pump(300)
        Assert.True(Enable.Circle.EraseCsr.EraseConj)
        ' Erasing X moves the later cursors down.
        Ui.Run(Sub() m.EraseCircleX.PerformClick())
        ' Worked case: with five cursors in slots 0 to 4, erasing X from slot 2 leaves four
        ' cursors, LastCursor becomes 3, and B moves from slot 3 to slot 2.
        Assert.Equal(3, LastCursor)
        Assert.Equal(CsrConstB, CsrRec(2).Operation)
        Assert.False(Enable.Circle.EraseCsr.EraseX)
        ' These numbers index the menu items, not the slots, so each remaining kind is erased
        ' through its own item even though B and the conjugate point have moved.
        For Each i As Integer In New Integer() {0, 1, 3, 4}
            Dim k As Integer = i
            Ui.Run(Sub() erases(k).PerformClick())
        Next
        Assert.Equal(0, CsrRec(0).Operation)
        Ui.Messages.Clear()
        ' Once no R circle is left, the click raises exactly one message, and OK is queued to
        ' answer it.
        Ui.Answer(DialogResult.OK)
        Ui.Run(Sub() m.EraseCircleR.PerformClick())
        Assert.Equal("指定されたカーソルがありません", Assert.Single(Ui.Messages))
    End Sub

    <Fact>
    Public Sub ConstantSwrCircleThroughActiveMarkerAndItsErase()
        Ui.NewJob()
        Ui.AddMarker("25", "0")
        Ui.Run(Sub() m.CircleConstSWR.PerformClick())
        Assert.Equal(CsrSWR, CsrRec(0).Operation)
        ' The operand's real part holds the marker's SWR: 2 for a 25 ohm marker against a 50 ohm
        ' Zo.
        Assert.Equal(2, CsrRec(0).Operand.Re, 9)
        Ui.Pump(300)
        Assert.True(Enable.Circle.EraseCsr.EraseSWR)
        Ui.Run(Sub() m.EraseCircleSWR.PerformClick())
        Assert.Equal(0, CsrRec(0).Operation)
        Assert.False(Enable.Circle.EraseCsr.EraseSWR)
    End Sub

    <Fact>
    Public Sub ChartMenuSwitchesImpedanceAdmittanceAndImmittanceCharts()
        Ui.NewJob()
        Dim items() As MenuItem = {m.Z_chart, m.Y_chart, m.I_chart}
        ' Visiting 1 and 2 first makes the final click on 0 a real change of chart type.
        For Each i As Integer In New Integer() {1, 2, 0}
            Dim k As Integer = i
            Ui.Run(Sub() items(k).PerformClick())
            Ui.Pump(200)
            ' Sys.ChartType takes the index of the clicked item.
            Assert.Equal(i, Sys.ChartType)
            For j As Integer = 0 To 2
                ' The test i = j is True only for the clicked item, so exactly one item is
                ' checked.
                Assert.Equal(i = j, items(j).Checked)
            Next
        Next
    End Sub

    <Fact>
    Public Sub SwrCursorDrawAddsEachNewValueOnceAndEraseRemovesTheChosenOne()
        Ui.NewJob()
        Ui.Answer(Of SetSWR)(Sub(d)
                                 ' All three values are set in one dialog session, and the
                                 ' repeated 2 adds no third cursor, so slot 1 holds 2.
                                 For Each v As String In New String() {"3", "2", "2"}
                                     d.SWRValue.Text = v
                                     d.SetButton.PerformClick()
                                 Next
                                 d.ExitButton.PerformClick()
                             End Sub)
        Ui.Run(Sub() m.DrawSWRCircle.PerformClick())
        Assert.Equal(1, LastCursor)
        Assert.Equal(2, CsrRec(1).Operand.Re)
        ' Cursors drawn from a dialog value carry MkrNum 255 instead of a marker index, as
        ' imported cursors do.
        Assert.Equal(255, CsrRec(1).MkrNum)
        Assert.True(Enable.Chart.SWRcursor.Ers)
        Dim listed As Integer, left As String = Nothing
        Ui.Answer(Of EraseSWR)(Sub(d)
                                   listed = d.SWRCircleList.Items.Count
                                   ' The list entries start with a space, so the item is looked up
                                   ' as " 2".
                                   d.SWRCircleList.SetSelected(d.SWRCircleList.Items.IndexOf(" 2"), True)
                                   d.EraseButton.PerformClick()
                                   left = String.Join(",", d.SWRCircleList.Items.Cast(Of String)())
                                   d.ExitButton.PerformClick()
                               End Sub)
        Ui.Run(Sub() m.EraseSWRCircle.PerformClick())
        ' Two entries are listed, only " 3" is left, and the surviving SWR 3 cursor moves down to
        ' slot 0.
        Assert.Equal(2, listed)
        Assert.Equal(" 3", left)
        Assert.Equal(CsrSWR, CsrRec(0).Operation)
        Assert.Equal(3, CsrRec(0).Operand.Re)
    End Sub

    <Fact>
    Public Sub QCursorIsOfferedForRealZoOnlyAndDrawsAndErases()
        ' A Zo with an imaginary part leaves the Q cursor item disabled; the plain job that
        ' follows enables it.
        Ui.NewJob(zoIm:="10")
        Ui.Pump(300)
        Assert.False(m.DrawQcursor.Enabled)
        Ui.NewJob()
        Ui.Pump(300)
        Assert.True(m.DrawQcursor.Enabled)
        ' The Q value is entered through the same SetSWR dialog that the SWR cursor uses.
        Ui.Answer(Of SetSWR)(Sub(d)
                                 d.SWRValue.Text = "2"
                                 d.SetButton.PerformClick()
                                 d.ExitButton.PerformClick()
                             End Sub)
        Ui.Run(Sub() m.DrawQcursor.PerformClick())
        Assert.Equal(CsrQ, CsrRec(0).Operation)
        Assert.Equal(2, CsrRec(0).Operand.Re)
        Ui.Pump(300)
        Assert.True(m.EraseQcursor.Enabled)
        ' Erasing the only Q cursor ends the dialog with a message, so no Exit click follows, and
        ' OK is queued below for that message.
        Ui.Answer(Of EraseSWR)(Sub(d)
                                   d.SWRCircleList.SetSelected(0, True)
                                   d.EraseButton.PerformClick()
                               End Sub)
        Ui.Answer(DialogResult.OK)
        Ui.Run(Sub() m.EraseQcursor.PerformClick())
        Assert.Equal(0, CsrRec(0).Operation)
        Ui.Pump(300)
        Assert.False(m.EraseQcursor.Enabled)
    End Sub
End Class
