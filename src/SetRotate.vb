' A dialog for choosing the value of one series or parallel R, L, C or X element, selected by
' ParamRotate.Mode (codes 1 to 4 series, 11 to 14 parallel), which is then previewed and applied.
' On load, the scroll bar range is set for the mode first, and the element text is then filled
' from the scroll count. Scrolling turns the count into a formatted value, and leaving the text
' box or pressing Set turns typed text back into a scroll position. Set stores the value in
' ParamRotate.Elvalue, raises FragR and redraws the main window. Close applies the change through
' Rotation for every frequency point only when FragR is set, while Cancel just clears FragR.
Imports Mr_Smith_ver3.Mr_Smith_common

Public Class SetRotate

    ''' <summary>
    ''' Moves the scroll bar to match whatever the user typed, so a later scroll continues from the
    ''' typed value rather than the old position.
    ''' </summary>
    Private Sub ElementValue_Leave(sender As Object, e As EventArgs) Handles ElementValue.Leave
        Call ResetScroll()
        Me.AcceptButton = Me.SetButton
        Me.CancelButton = Me.CancelButton
    End Sub

    ''' <summary>
    ''' Previews without committing: FragR tells Close that a value has been set, and
    ''' RedrawMainWindow draws using ParamRotate.Elvalue.
    ''' </summary>
    Private Sub SetButton_Click(sender As Object, e As EventArgs) Handles SetButton.Click
        Dim DC As New Draw_Chart
        ' Syncing the scroll bar first means the text stored next is the one ResetScroll writes
        ' back, not a stale one.
        Call ResetScroll()
        ' Elvalue takes the raw text, so the text must convert to the type of Elvalue; the
        ' conversion happens implicitly on assignment.
        ParamRotate.Elvalue = ElementValue.Text
        ParamRotate.FragR = True
        Me.Cursor = Cursors.WaitCursor
        Call DC.RedrawMainWindow() ' MainWindow再描画
        Me.Cursor = Cursors.Default
        Me.AcceptButton = Me.SetButton
        Me.CancelButton = Me.CanselButton
    End Sub

    ''' <summary>
    ''' These mode codes must match the constants in SetRotate_Load, ResetScroll and
    ''' VScroll1_Scroll; each parallel code is its series counterpart plus ten.
    ''' </summary>
    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Dim RT As New Rotation
        Dim MAK As New Mr_Smith_Marker
        Dim SX As Integer = 4
        Dim PX As Integer = 14
        Dim SC As Integer = 3
        Dim SL As Integer = 2
        Dim PC As Integer = 13
        Dim PL As Integer = 12
        Dim SR As Integer = 1
        Dim PR As Integer = 11
        ' Nothing is applied unless Set was pressed after the dialog opened, because Load clears
        ' FragR.
        If ParamRotate.FragR = True Then
            ' When Tmp(1) equals Tmp(0) in both Re and Im, the commit is skipped, but FragR and
            ' MkrSave are still cleared below.
            If Tmp(1).Re = Tmp(0).Re And Tmp(1).Im = Tmp(0).Im Then
            Else
                ' The marker index is advanced once, before the loop, so every frequency point
                ' writes into the same new marker.
                Call MAK.IncrimentMrkIndex()
                Dim bln As Boolean
                ' Runs from point 0 to Sys.Point - 1. Only the point equal to Active_frq gets
                ' True; for example, with 5 points and Active_frq = 2, the flags are False, False,
                ' True, False, False.
                For FC As Integer = 0 To Sys.Point - 1
                    If FC = Active_frq Then
                        bln = True
                    Else
                        bln = False
                    End If
                    ' A mode outside the eight codes calls nothing in the loop, yet the marker
                    ' index has already been advanced and ActiveMarker is still moved.
                    Select Case ParamRotate.Mode
                        Case SX
                            ' CShort narrows the point index to 16 bits and overflows if Sys.Point
                            ' exceeds 32768.
                            Call RT.RotateNewMarkerSX(bln, CShort(FC))
                        Case SC
                            Call RT.RotateNewMarkerSC(bln, CShort(FC))
                        Case SL
                            Call RT.RotateNewMarkerSL(bln, CShort(FC))
                        Case SR
                            Call RT.RotateNewMarkerSR(bln, CShort(FC))
                        Case PX
                            Call RT.RotateNewMarkerPX(bln, CShort(FC))
                        Case PC
                            Call RT.RotateNewMarkerPC(bln, CShort(FC))
                        Case PL
                            Call RT.RotateNewMarkerPL(bln, CShort(FC))
                        Case PR
                            Call RT.RotateNewMarkerPR(bln, CShort(FC))
                    End Select
                Next FC
                ' The newly created marker becomes active, and both element values are zeroed so
                ' the next dialog does not start from them.
                ActiveMarker = LastMarker
                ParamRotate.Elvalue = 0
                ParamRotate.Elvalue2 = 0
            End If
        End If
        ' Cleared on every path out of Close, applied or not, so a later redraw does not keep
        ' showing the preview.
        ParamRotate.FragR = False
        MkrSave = False
        Call Close()
        Call Dispose()
    End Sub

    ''' <summary>
    ''' Discards a preview by clearing FragR only; the Elvalue that Set wrote is left as it was.
    ''' </summary>
    Private Sub CanselButton_Click(sender As Object, e As EventArgs) Handles CanselButton.Click
        If ParamRotate.FragR = True Then
            ParamRotate.FragR = False
        End If
        Call Close()
        Call Dispose()
    End Sub

    ''' <summary>
    ''' Every InitRotateForm routine reads the scroll bar, so its InitScroll routine must run first,
    ''' as SetRotate_Load does.
    ''' </summary>
    Private Sub InitRotateFormPC()
        Dim RT As New Rotation
        Dim UTL As New UTL1
        Dim MMC As New Mr_Smith_common
        Dim Ret As Integer
        Dim ELval As Double
        ' Converts the scroll position into an element count; InvScroll is also used in the other
        ' direction in InitScrollE12LC and ResetScroll.
        Ret = MMC.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)
        ' Left keeps the first LenMarkerWord characters and returns the whole string if it is
        ' shorter.
        Marker.Text = Microsoft.VisualBasic.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = "Plus Parallel capacitance C"
        Unit.Text = "F"
        Call RT.GenelateLCValue(Ret, ELval)
        ElementValue.Text = UTL.GMK(ELval)
    End Sub

    Private Sub InitRotateFormPL()
        Dim RT As New Rotation
        Dim UTL As New UTL1
        Dim MMC As New Mr_Smith_common
        Dim Ret As Integer
        Dim ELval As Double
        Ret = MMC.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)
        Marker.Text = Microsoft.VisualBasic.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = "Plus Parallel inductance L"
        Unit.Text = "H"
        Call RT.GenelateLCValue(Ret, ELval)
        ElementValue.Text = UTL.GMK(ELval)
    End Sub

    Private Sub InitRotateFormPR()
        Dim RT As New Rotation
        Dim UTL As New UTL1
        Dim MMC As New Mr_Smith_common
        Dim Ret As Integer
        Dim ELval As Double
        Ret = MMC.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)
        Marker.Text = Microsoft.VisualBasic.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = "Plus Parallel resistance R"
        Unit.Text = "Ω"
        Call RT.GenelateRValue(Ret, ELval)
        ElementValue.Text = UTL.GMK(ELval)
    End Sub

    Private Sub InitRotateFormPX()
        Dim RT As New Rotation
        Dim UTL As New UTL1
        Dim MMC As New Mr_Smith_common
        Dim Ret As Integer
        Dim CountX As Double
        Ret = MMC.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)
        Marker.Text = Microsoft.VisualBasic.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = "Plus Parallel reactance X"
        Unit.Text = "S"
        ' X modes scale the count linearly: for example, a count of -3 gives -3 times
        ' CounterConst(True), so counts below zero give negative values.
        CountX = RT.CounterConst(True)
        ElementValue.Text = UTL.GMK(Ret * CountX)
    End Sub

    Private Sub InitRotateFormSC()
        Dim RT As New Rotation
        Dim UTL As New UTL1
        Dim MMC As New Mr_Smith_common
        Dim Ret As Integer
        Dim ELval As Double
        Ret = MMC.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)
        Marker.Text = Microsoft.VisualBasic.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = "Plus series capacitance C"
        Unit.Text = "F"
        Call RT.GenelateLCValue(Ret, ELval)
        ElementValue.Text = UTL.GMK(ELval)
    End Sub

    Private Sub InitRotateFormSL()
        Dim RT As New Rotation
        Dim UTL As New UTL1
        Dim MMC As New Mr_Smith_common
        Dim Ret As Integer
        Dim ELval As Double
        Ret = MMC.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)
        Marker.Text = Microsoft.VisualBasic.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = "Plus series inductance L"
        Unit.Text = "H"
        Call RT.GenelateLCValue(Ret, ELval)
        ElementValue.Text = UTL.GMK(ELval)
    End Sub

    Private Sub InitRotateFormSR()
        Dim RT As New Rotation
        Dim UTL As New UTL1
        Dim MMC As New Mr_Smith_common
        Dim Ret As Integer
        Dim ELval As Double
        Ret = MMC.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)
        Marker.Text = Microsoft.VisualBasic.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = "Plus series resistance R"
        Unit.Text = "Ω"
        Call RT.GenelateRValue(Ret, ELval)
        ElementValue.Text = UTL.GMK(ELval)
    End Sub

    Private Sub InitRotateFormSX()
        Dim RT As New Rotation
        Dim UTL As New UTL1
        Dim MMC As New Mr_Smith_common
        Dim Ret As Integer
        Dim CountX As Double
        Ret = MMC.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)
        Marker.Text = Microsoft.VisualBasic.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = "Plus series reactance X"
        Unit.Text = "Ω"
        CountX = RT.CounterConst(True)
        ElementValue.Text = UTL.GMK(Ret * CountX)
    End Sub

    Private Sub InitScrollE12LC()
        Dim MM As New Mr_Smith_common
        ' Count range 0 to 180 with a starting count of 36; a large change moves 12 counts,
        ' matching the twelve steps per decade of the E12 series.
        VScroll1.Maximum = 180
        VScroll1.Minimum = 0
        VScroll1.Value = MM.InvScroll(36, VScroll1.Maximum, VScroll1.Minimum)
        VScroll1.LargeChange = 12
        VScroll1.SmallChange = 1
    End Sub

    Private Sub InitScrollE12R()
        Dim MM As New Mr_Smith_common
        VScroll1.Maximum = 180
        VScroll1.Minimum = 0
        ' Resistances share the 0 to 180 range but start from count 72 instead of 36.
        VScroll1.Value = MM.InvScroll(72, VScroll1.Maximum, VScroll1.Minimum)
        VScroll1.LargeChange = 12
        VScroll1.SmallChange = 1
    End Sub

    Private Sub InitScrollX()
        ' Reactance counts are signed, from -10000 to 10000, and start at 0.
        VScroll1.Maximum = 10000
        VScroll1.Minimum = -10000
        VScroll1.Value = 0
        VScroll1.LargeChange = 10
        VScroll1.SmallChange = 1
    End Sub

    ''' <summary>
    ''' The reverse of the scroll handler: parses ElementValue.Text into a count, then maps that
    ''' count to a scroll bar position.
    ''' </summary>
    Private Sub ResetScroll()
        Dim RT As New Rotation
        Dim MM As New Mr_Smith_common
        Dim wkText As String
        Dim Ret As Integer
        Dim SX As Integer = 4
        Dim PX As Integer = 14
        Dim SC As Integer = 3
        Dim SL As Integer = 2
        Dim PC As Integer = 13
        Dim PL As Integer = 12
        Dim SR As Integer = 1
        Dim PR As Integer = 11
        ' The text goes through wkText and back into ElementValue, so the box shows whatever
        ' wkText holds after the SetCount call.
        wkText = ElementValue.Text
        ' For a mode outside the listed codes, Ret stays 0 and the scroll bar is set from a count
        ' of 0.
        Select Case ParamRotate.Mode
            Case SX, PX
                Call RT.SetCountSTD(wkText, Ret)
            Case SL
                Call RT.SetCountLC(wkText, Ret)
            Case SC, PC, PL
                Call RT.SetCountLC(wkText, Ret)
            Case SR, PR
                Call RT.SetCountR(wkText, Ret)
        End Select
        Ret = MM.InvScroll(Ret, VScroll1.Maximum, VScroll1.Minimum)
        VScroll1.Value = Ret
        ElementValue.Text = wkText
    End Sub

    Private Sub SetRotate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = Microsoft.VisualBasic.Left(ParamRotate.Title, ParamRotate.LenTitle)
        ' Dialog title and position come from shared settings; Left trims Title to LenTitle
        ' characters.
        Me.Location = New Point(DialogPosition.x, DialogPosition.y)
        Me.AcceptButton = Me.SetButton
        Me.CancelButton = Me.CanselButton
        ' Frag starts True and is lowered only while VScroll1_Scroll rewrites the text; FragR
        ' starts False so Close will not apply anything until Set is pressed.
        ParamRotate.Frag = True
        ParamRotate.FragR = False
        Const CSX As Integer = 4
        Const CSC As Integer = 3
        Const CSL As Integer = 2
        Const CSR As Integer = 1
        Const CPX As Integer = 14
        Const CPC As Integer = 13
        Const CPL As Integer = 12
        Const CPR As Integer = 11
        ' For an unlisted mode, neither routine runs, and the scroll bar and labels keep their
        ' designer defaults.
        Select Case ParamRotate.Mode
            Case CSX
                Call InitScrollX()
                Call InitRotateFormSX()
            Case CSC
                Call InitScrollE12LC()
                Call InitRotateFormSC()
            Case CSL
                Call InitScrollE12LC()
                Call InitRotateFormSL()
            Case CSR
                Call InitScrollE12R()
                Call InitRotateFormSR()
            Case CPX
                Call InitScrollX()
                Call InitRotateFormPX()
            Case CPC
                Call InitScrollE12LC()
                Call InitRotateFormPC()
            Case CPL
                Call InitScrollE12LC()
                Call InitRotateFormPL()
            Case CPR
                Call InitScrollE12R()
                Call InitRotateFormPR()
        End Select
    End Sub

    Private Sub VScroll1_Scroll(sender As Object, e As ScrollEventArgs) Handles VScroll1.Scroll
        Dim RT As New Rotation
        Dim MM As New Mr_Smith_common
        Dim UTL As New UTL1
        Dim CountX As Double
        Dim Ret As Integer
        Dim ELval As Double
        Dim ELval2 As Double
        Dim SX As Integer = 4
        Dim PX As Integer = 14
        Dim SC As Integer = 3
        Dim SL As Integer = 2
        Dim PC As Integer = 13
        Dim PL As Integer = 12
        Dim SR As Integer = 1
        Dim PR As Integer = 11
        ' Frag is False only for the span in which ElementValue.Text is rewritten from the scroll
        ' bar.
        ParamRotate.Frag = False
        ' Uses e.NewValue because the Scroll event is raised before VScroll1.Value takes the new
        ' position.
        Ret = MM.InvScroll(e.NewValue, VScroll1.Maximum, VScroll1.Minimum)
        Select Case ParamRotate.Mode
            Case SX, PX
                CountX = RT.CounterConst(True)
                ElementValue.Text = UTL.GMK(Ret * CountX)
            ' The same LC routine serves both L and C modes; units and labels were already set at
            ' load.
            Case SC, PC, SL, PL
                Call RT.GenelateLCValue(Ret, ELval)
                ElementValue.Text = UTL.GMK(ELval)
            Case SR, PR
                Call RT.GenelateRValue(Ret, ELval2)
                ElementValue.Text = UTL.GMK(ELval2)
        End Select
        ParamRotate.Frag = True
    End Sub

End Class
