' Dialog that sets the real and imaginary parts of an element added to the chart, either a
' parallel impedance Z or a serial admittance Y, chosen by ParamRotate.Mode on load. Each part can
' be set by typing in a text box or by dragging its scroll bar. Bar positions pass through
' cmn.InvScroll and are multiplied by Rt.CounterConst before being shown through utl.GMK. When
' text boxes are left or Set is pressed, the text is read back into bar positions. Set stores both
' texts in ParamRotate, raises FragR and redraws the main window. Close commits the rotated
' markers only while FragR is still raised, and Cancel just lowers it.
Imports Mr_Smith_ver3.Mr_Smith_common

Public Class SetRotate2

    Private Sub InitRotateFormPZ()
        Dim Rt As New Rotation
        Dim cmn As New Mr_Smith_common
        Dim utl As New UTL1
        Dim Lp As Double

        ' Both bars are read through InvScroll with their own Maximum and Minimum, so InitScrollX
        ' must run first to give them their ranges and zero values.
        Dim VS1Value As Integer = cmn.InvScroll(VScrollBar1.Value, VScrollBar1.Maximum, VScrollBar1.Minimum)
        Dim VS2Value As Integer = cmn.InvScroll(VScrollBar2.Value, VScrollBar2.Maximum, VScrollBar2.Minimum)

        ' The title and marker strings are cut to their stored lengths with Strings.Left.
        Marker.Text = Strings.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = "Plus Parallel impedance Z"
        Unit.Text = "Ω"
        Lp = Rt.CounterConst(True)

        ElementValueRe.Text = utl.GMK(VS1Value * Lp)
        ElementValueIm.Text = utl.GMK(VS2Value * Lp)

    End Sub

    Private Sub InitRotateFormSY()
        Dim Rt As New Rotation
        Dim cmn As New Mr_Smith_common
        Dim utl As New UTL1
        Dim Lp As Double

        Dim VS1Value As Integer = cmn.InvScroll(VScrollBar1.Value, VScrollBar1.Maximum, VScrollBar1.Minimum)
        Dim VS2Value As Integer = cmn.InvScroll(VScrollBar2.Value, VScrollBar2.Maximum, VScrollBar2.Minimum)

        Marker.Text = Strings.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = "Plus Serial admittance Y"
        Unit.Text = "S"
        Lp = Rt.CounterConst(True)

        ElementValueRe.Text = utl.GMK(VS1Value * Lp)
        ElementValueIm.Text = utl.GMK(VS2Value * Lp)

    End Sub

    ''' <summary>
    ''' The real bar spans -10000 to 10000 and the imaginary bar -1000 to 1000, and both start at 0.
    ''' SmallChange ends as 1 because the second assignment overrides the first.
    ''' </summary>
    Private Sub InitScrollX()
        VScrollBar1.Maximum = 10000
        VScrollBar1.Minimum = -10000
        VScrollBar1.Value = 0
        VScrollBar1.SmallChange = 10
        VScrollBar1.SmallChange = 1

        VScrollBar2.Maximum = 1000
        VScrollBar2.Minimum = -1000
        VScrollBar2.Value = 0
        VScrollBar2.SmallChange = 10
        VScrollBar2.SmallChange = 1

    End Sub

    Private Sub ResetScrollIm()
        Dim Rt As New Rotation
        Dim cmn As New Mr_Smith_common
        Dim Count As Integer
        Dim StrTemp As String = ElementValueIm.Text

        ' The text box value and Count are passed to Rt.SetCountSTD, and the resulting Count is
        ' turned into the bar position. StrTemp is then written back to the box.
        Rt.SetCountSTD(StrTemp, Count)

        VScrollBar2.Value = cmn.InvScroll(Count, VScrollBar2.Maximum, VScrollBar2.Minimum)

        ElementValueIm.Text = StrTemp

    End Sub

    Private Sub ResetScrollRe()
        Dim Rt As New Rotation
        Dim cmn As New Mr_Smith_common
        Dim Count As Integer
        Dim StrTemp As String = ElementValueRe.Text

        ' Same path as ResetScrollIm, but through SetCountSTD2 and the real-part bar.
        Rt.SetCountSTD2(StrTemp, Count)
        VScrollBar1.Value = cmn.InvScroll(Count, VScrollBar1.Maximum, VScrollBar1.Minimum)
        ElementValueRe.Text = StrTemp

    End Sub

    Private Sub ElementValueRe_Leave(sender As Object, e As EventArgs)

        ResetScrollRe()

        AcceptButton = SetButton
        CancelButton = CancelButton

    End Sub

    Private Sub ElementValueIm_Leave(sender As Object, e As EventArgs)

        ResetScrollIm()

        AcceptButton = SetButton
        CancelButton = CancelButton

    End Sub

    Private Sub SetButton_Click(sender As Object, e As EventArgs) Handles SetButton.Click
        Dim draw As New Draw_Chart

        ' Both bars are re-synchronised from the typed text before it is stored, so what is drawn
        ' matches the text boxes.
        ResetScrollRe()
        ResetScrollIm()

        ParamRotate.Elvalue = ElementValueRe.Text
        ParamRotate.Elvalue2 = ElementValueIm.Text

        ' FragR marks a value that has been applied but not yet committed. Close checks it before
        ' committing markers, and Cancel lowers it.
        ParamRotate.FragR = True

        Cursor = Cursors.WaitCursor
        draw.RedrawMainWindow()
        Cursor = Cursors.Default

        AcceptButton = SetButton
        CancelButton = CanselButton

    End Sub

    'Close Button Clicked
    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Dim Rt As New Rotation
        Dim MKR As New Mr_Smith_Marker
        Dim Index As Integer
        Dim Board_x As Integer = 5
        Dim Board_y As Integer = 15

        ' Markers are committed only if a value was applied and Tmp(1) differs from Tmp(0) in Re
        ' or Im. Otherwise the dialog just closes.
        If ParamRotate.FragR = True AndAlso Not (Tmp(1).Re = Tmp(0).Re And Tmp(1).Im = Tmp(0).Im) Then
            MKR.IncrimentMrkIndex()

            ' Every point from 0 to Sys.Point - 1 is rotated. Only the point at Active_frq gets
            ' Fg_marker True.
            For Index = 0 To Sys.Point - 1
                Dim Fg_marker As Boolean
                If Index = Active_frq Then
                    Fg_marker = True ' MKR SET
                Else
                    Fg_marker = False
                End If

                ' Mode is compared with 5 for the serial-Y rotation and with 15 for the parallel-Z
                ' rotation. Any other mode rotates nothing.
                Select Case ParamRotate.Mode
                    Case Board_x
                        Rt.RotateNewMarkerSY(Fg_marker, CShort(Index))
                    Case Board_y
                        Rt.RotateNewMarkerPZ(Fg_marker, CShort(Index))
                End Select
            Next Index

            ActiveMarker = LastMarker
            ParamRotate.Elvalue = 0
            ParamRotate.Elvalue2 = 0
        End If
        ' These flags are cleared on every close, whether or not markers were committed.
        ParamRotate.FragR = False
        MkrSave = False
        Close()
        Dispose()

    End Sub

    'CanselButtonClicked
    Private Sub CanselButton_Click(sender As Object, e As EventArgs) Handles CanselButton.Click

        If ParamRotate.FragR = True Then
            ParamRotate.FragR = False
        End If
        Close()
        Dispose()

    End Sub

    Private Sub SetRotate2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Text = Strings.Left(ParamRotate.Title, ParamRotate.LenTitle)
        Location = New Point(DialogPosition.x, DialogPosition.y)
        AcceptButton = SetButton
        CancelButton = CanselButton
        ParamRotate.FragR = False

        ' For any mode other than opSerialY or opPararelZ, neither init runs, and the bars and
        ' labels keep their designer settings.
        Select Case ParamRotate.Mode
            Case opSerialY
                InitScrollX()
                InitRotateFormSY()
            Case opPararelZ
                InitScrollX()
                InitRotateFormPZ()
        End Select

    End Sub

    Private Sub VScrollBar1_Scroll(sender As Object, e As ScrollEventArgs) Handles VScrollBar1.Scroll
        Dim Rt As New Rotation
        Dim cmn As New Mr_Smith_common
        Dim utl As New UTL1
        Dim VsBarValue As Integer
        Dim Lp As Double

        ParamRotate.Frag = False
        VsBarValue = cmn.InvScroll(e.NewValue, VScrollBar1.Maximum, VScrollBar1.Minimum)
        ' The real part cannot go negative. For example, a position that maps to -30 is clamped to
        ' 0, and e.NewValue is also set to 0 so the thumb stops there.
        If VsBarValue < 0 Then
            VsBarValue = 0
            e.NewValue = 0
        End If
        Lp = Rt.CounterConst(True)
        ElementValueRe.Text = utl.GMK(VsBarValue * Lp)
        ParamRotate.Frag = True

    End Sub

    Private Sub VScrollBar2_Scroll(sender As Object, e As ScrollEventArgs) Handles VScrollBar2.Scroll
        Dim Rt As New Rotation
        Dim cmn As New Mr_Smith_common
        Dim utl As New UTL1
        Dim VsBarValue As Integer
        Dim Lp As Double

        ' Frag stays False while the text is rewritten and is raised again afterwards.
        ParamRotate.Frag = False
        VsBarValue = cmn.InvScroll(e.NewValue, VScrollBar2.Maximum, VScrollBar2.Minimum)
        ' This bar scales with CounterConst(False), while the real bar uses CounterConst(True).
        Lp = Rt.CounterConst(False)
        ElementValueIm.Text = utl.GMK(VsBarValue * Lp)
        ParamRotate.Frag = True

    End Sub

    Private Sub ElementValueRe_TextChanged(sender As Object, e As EventArgs) Handles ElementValueRe.TextChanged
        Dim utl As New UTL1

        ' If typed text parses through KMG to a negative number, for example "-5", both the box
        ' and the bar are reset to 0.
        If utl.KMG(ElementValueRe.Text) < 0 Then
            ElementValueRe.Text = 0
            VScrollBar1.Value = 0
        End If
    End Sub
End Class
