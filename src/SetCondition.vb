''' <summary>
''' A modal dialog that edits the sweep settings (start, center, stop, span and point count), the
''' complex Zo and Ep, and writes them back to the shared Sys, Zo and Mr_Smith_common state only
''' when OK is accepted. Load copies the current settings into private Input* fields. Each text
''' box's Leave handler reads its text, clamps it, recomputes the dependent frequency fields and
''' re-runs Chk_Sys_Paramater to enable or disable OK. OK_button_Click asks for confirmation if
''' results already exist, then commits the fields, rebuilds the frequency array and clears markers.
''' </summary>
Public Class SetCondition

    ''' <summary>
    ''' Local copy of the sweep mode, so toggling the check box changes nothing shared until OK
    ''' commits it.
    ''' </summary>
    Private FrqSweep As Boolean
    ''' <summary>
    ''' The Input* fields hold the pending edits that the Leave handlers validate; Sys, Zo and Ep
    ''' stay unchanged until OK.
    ''' </summary>
    Private InputStartFrq As Double
    Private InputCenterFrq As Double
    Private InputStopFrq As Double
    Private InputSpan As Double
    Private InputZoRe As Double
    Private InputZoIm As Double
    Private InputEp As Double
    Private InputPoint As Integer


    Private Sub SetCondition_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim UTL1 As New UTL1

        FrqSweep = Sys.FrqSweep
        ' Reset here and set True only in OK_button_Click, so a cancelled or closed dialog leaves
        ' it False.
        Sys.FrqChanged = False
        ' Cancel is only usable once Scrn.Init is True; before that, this dialog has no Cancel
        ' path.
        If Scrn.Init = False Then
            Cansel_Button.Enabled = False
        Else
            Cansel_Button.Enabled = True
        End If
        'Start_End周波数の表示
        StaFrq.Text = UTL1.GMK(Sys.StartFrq)
        StpFrq.Text = UTL1.GMK(Sys.StopFrq)
        'スイープ中央値の表示
        Sys.CenterFrq = Sys.StartFrq + (Sys.StopFrq - Sys.StartFrq) / 2.0#
        CtrFrq.Text = UTL1.GMK(Sys.CenterFrq)

        '周波数幅の表示
        FrqWidth.Text = UTL1.GMK(Sys.StopFrq - Sys.StartFrq)
        '分割数の表示
        PointFrq.Text = Str$(Sys.Point)
        If FrqSweep = False Then
            StaFrq.Enabled = False
            StpFrq.Enabled = False
            FrqWidth.Enabled = False
            PointFrq.Enabled = False
            FrqSweepMode.Checked = False
        Else
            StaFrq.Enabled = True
            StpFrq.Enabled = True
            FrqWidth.Enabled = True
            PointFrq.Enabled = True
            FrqSweepMode.Checked = True
        End If
        ZoReal.Text = UTL1.GMK(Zo.Re)
        ZoImag.Text = UTL1.GMK(Zo.Im)
        '誘電率の表示
        Ep.Text = Mr_Smith_common.Ep

        '入力条件チェック変数
        InputStartFrq = Sys.StartFrq
        ' Center and span are read back from the box text rather than copied from Sys, so they
        ' match what the boxes show.
        InputCenterFrq = UTL1.KMG(CtrFrq.Text)
        InputStopFrq = Sys.StopFrq
        InputSpan = UTL1.KMG(FrqWidth.Text)
        InputZoRe = Zo.Re
        InputZoIm = Zo.Im
        InputEp = Mr_Smith_common.Ep
        InputPoint = Sys.Point

        'キー入力中の途中パラメータを見てOKボタンを有効・無効にする
        If Chk_Sys_Paramater() = False Then
            Call Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns False when start, Zo real part or Ep is zero or negative; stop-before-start and
    ''' fewer than 3 points only matter in sweep mode. The imaginary part of Zo is never checked.
    ''' </summary>
    Private Function Chk_Sys_Paramater() As Boolean
        'システムパラメータに不備があればFalseをセット
        Chk_Sys_Paramater = True
        If InputStartFrq <= 0# Then Chk_Sys_Paramater = False
        If InputZoRe <= 0.0# Then Chk_Sys_Paramater = False
        If InputEp <= 0.0# Then Chk_Sys_Paramater = False
        If FrqSweep = True Then
            If InputStopFrq < InputStartFrq Then Chk_Sys_Paramater = False
            If InputPoint < 3 Then Chk_Sys_Paramater = False
        End If

    End Function

    Private Sub OK_button_Click(sender As Object, e As System.EventArgs) Handles OK_button.Click
        Dim i As Integer, cond_set As Boolean
        Dim MkrTbl As New Mr_Smith_Marker
        Dim point_step As Double

        'システムパラメータの不備に関してはOKボタンを無効にしているので、通常は起きない
        If Chk_Sys_Paramater() = False Then
            Call Beep()
            OK_button.Enabled = False
            Exit Sub
        End If

        ' cond_set decides whether the pending values are committed; a Cancel in the prompt leaves
        ' the dialog open with its edits.
        Select Case Scrn.Init 'Condition_Cange(画面消去有問合せ)
            Case False    '場面が初期値(計算はされていない)では問合せしない
                cond_set = True
            Case True     '計算がすで行われていたら問合せる
                Select Case ConditionCangeMsg()
                    Case vbOK
                        cond_set = True
                    Case Else
                        cond_set = False
                End Select
        End Select
        If cond_set = True Then
            Sys.FrqSweep = FrqSweep

            Sys.CenterFrq = InputCenterFrq
            Sys.StartFrq = InputStartFrq
            Sys.StopFrq = InputStopFrq
            Sys.Point = InputPoint

            If Sys.FrqSweep = True Then
                ' Step comes from the span, not from stop minus start; the point count is at least
                ' 3 here because Chk_Sys_Paramater passed, so the divisor is never zero. Example:
                ' span 100 and 5 points give step 25 and frequencies 100, 125, 150, 175, 200.
                point_step = InputSpan / (Sys.Point - 1)
                ' frequency and Rotation.Tmp are resized together to Sys.Point entries.
                ReDim frequency(Sys.Point - 1)
                ReDim Rotation.Tmp(Sys.Point - 1)
                For i = 0 To Sys.Point - 1
                    frequency(i) = Sys.StartFrq + point_step * i
                Next i
                ' With an odd count such as 5 this is index 2, the middle frequency.
                Active_frq = (Sys.Point - 1) / 2
            Else
                ReDim frequency(0)  '1周波数の時１ポイントの配列変数にする
                ReDim Rotation.Tmp(0)  '1周波数の時１ポイントの配列変数にする
                ' A single frequency collapses start and stop onto the center, so every later
                ' reader sees a zero-width range.
                Sys.StartFrq = Sys.CenterFrq
                Sys.StopFrq = Sys.CenterFrq
                Sys.Point = 1
                frequency(0) = Sys.CenterFrq
                Active_frq = 0    'ゼロ　インデックス
            End If

            Mr_Smith_common.Ep = InputEp
            'マーカー設定画面で設定されたマーカーを消去
            MkrTbl.ClearMarkerTable()
            'カーソルセットフラグをクリア
            MkrSetSts.FirstClick = True
            Zo.Re = InputZoRe
            Zo.Im = InputZoIm
            ' Signals to the caller that new settings were committed.
            Sys.FrqChanged = True
            MkrSave = True
            ' The dialog is closed before it is disposed, so its owner is enabled again.
            Call Close()
            Call Dispose()
        End If
    End Sub

    Private Sub FrqSweepMode_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles FrqSweepMode.CheckedChanged
        'FrqSweepModeボタンが押されたら
        If FrqSweepMode.Checked = True Then
            FrqSweep = True
            StaFrq.Enabled = True
            StpFrq.Enabled = True
            FrqWidth.Enabled = True
            PointFrq.Enabled = True
            ' The box text and InputPoint are raised together, and OK is checked again below.
            If (Val(PointFrq.Text) < 3) Then PointFrq.Text = "3"
            InputPoint = CInt(Val(PointFrq.Text))
        Else
            FrqSweep = False
            StaFrq.Enabled = False
            StpFrq.Enabled = False
            FrqWidth.Enabled = False
            PointFrq.Enabled = False
        End If
        OK_button.Enabled = Chk_Sys_Paramater()
    End Sub

    ''' <summary>
    ''' Keeps span and center consistent after start or stop changes, e.g. start 100 and stop 200
    ''' give span 100 and center 150. It must run after the start or stop value has been clamped.
    ''' </summary>
    Private Sub ChgCtrFrq()
        'IntputStaFrqまたはInputStpFrqから中央周波数を再計算する
        Dim UTL1 As New UTL1

        InputSpan = InputStopFrq - InputStartFrq
        InputCenterFrq = InputStartFrq + InputSpan / 2.0#
        CtrFrq.Text = UTL1.GMK(InputCenterFrq)
        FrqWidth.Text = UTL1.GMK(InputSpan)
    End Sub

    Private Sub Cansel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cansel_Button.Click
        Call Close()
        Call Dispose()
    End Sub

    Private Function ConditionCangeMsg() As MsgBoxResult
        'メッセージボックス　問合せ
        Dim Msg As String
        Dim Style As MsgBoxStyle, Response As MsgBoxResult, Title As String

        Call Beep()
        Msg = "周波数とZoを変更すると、これまでの計算結果は消去されます" ' 表示するメッセージを定義します。
        ' Cancel is the default button, so only an explicit OK press returns vbOK and lets the
        ' results be erased.
        Style = vbOKCancel Or vbCritical Or vbDefaultButton2   ' ボタンの定義
        Title = Me.Text
        Response = MsgBox(Msg, Style, Title)   ' メッセージを表示します。
        ConditionCangeMsg = Response               ' ユーザーの応答を変数にセットします。
    End Function


    Private Sub StpFrq_Leave(sender As Object, e As System.EventArgs) Handles StpFrq.Leave
        Dim UTL1 As New UTL1

        InputStopFrq = UTL1.KMG(StpFrq.Text)
        ' A non-positive stop, or one below start, falls back to start, which gives a span of 0.
        If InputStopFrq <= 0.0# Then
            Call Beep()
            InputStopFrq = InputStartFrq
        ElseIf (InputStopFrq < InputStartFrq) Then
            Call Beep()
            InputStopFrq = InputStartFrq
        End If
        ' The center and span are recomputed from the clamped stop before the stop text is
        ' rewritten.
        Call ChgCtrFrq()
        StpFrq.Text = UTL1.GMK(InputStopFrq)
        If Chk_Sys_Paramater() = False Then
            Call Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If
    End Sub

    Private Sub CtrFrq_Leave(sender As Object, e As System.EventArgs) Handles CtrFrq.Leave
        Dim UTL1 As New UTL1

        InputCenterFrq = UTL1.KMG(CtrFrq.Text)
        If InputCenterFrq <= 0.0# Then
            Call Beep()
            InputCenterFrq = 1.0#
        End If
        ' Example: center 10 with span 40 gives start -10. That is replaced by start 1, span 18,
        ' stop 19, so the center stays midway.
        InputStartFrq = InputCenterFrq - InputSpan / 2.0#
        If InputStartFrq <= 0.0# Then
            InputStartFrq = 1.0#
            InputSpan = (InputCenterFrq - InputStartFrq) * 2.0#
        End If
        InputStopFrq = InputStartFrq + InputSpan
        CtrFrq.Text = UTL1.GMK(InputCenterFrq)
        StaFrq.Text = UTL1.GMK(InputStartFrq)
        StpFrq.Text = UTL1.GMK(InputStopFrq)
        FrqWidth.Text = UTL1.GMK(InputSpan)
        If Chk_Sys_Paramater() = False Then
            Call Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If

    End Sub

    Private Sub StaFrq_Leave(sender As Object, e As System.EventArgs) Handles StaFrq.Leave
        Dim UTL1 As New UTL1

        InputStartFrq = UTL1.KMG(StaFrq.Text)
        If InputStartFrq <= 0.0# Then
            Call Beep()
            InputStartFrq = 1.0#
        ElseIf InputStartFrq > InputStopFrq Then
            Call Beep()
            InputStartFrq = InputStopFrq
        End If
        Call ChgCtrFrq()
        StaFrq.Text = UTL1.GMK(InputStartFrq)
        If Chk_Sys_Paramater() = False Then
            Call Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If
    End Sub

    Private Sub ZoImag_Leave(sender As Object, e As System.EventArgs) Handles ZoImag.Leave
        Dim UTL1 As New UTL1

        ' The imaginary part is stored as entered, with no range limit.
        InputZoIm = UTL1.KMG(ZoImag.Text)
        If Chk_Sys_Paramater() = False Then
            Call Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If
    End Sub

    Private Sub ZoReal_Leave(sender As Object, e As System.EventArgs) Handles ZoReal.Leave
        Dim UTL1 As New UTL1

        InputZoRe = UTL1.KMG(ZoReal.Text)
        If InputZoRe <= 0.0# Then
            Call Beep()
            ' Reverts to the committed Zo.Re, not to the last pending value.
            InputZoRe = Zo.Re
        End If
        ZoReal.Text = UTL1.GMK(InputZoRe)
        If Chk_Sys_Paramater() = False Then
            Call Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If

    End Sub

    Private Sub PointFrq_Leave(sender As Object, e As System.EventArgs) Handles PointFrq.Leave

        InputPoint = CInt(Val(PointFrq.Text))
        ' The count is limited to the range 1 to MaxPoint, and even values are raised by one, e.g.
        ' 4 becomes 5. A value of 1 passes here but Chk_Sys_Paramater still rejects it while
        ' sweeping.
        If InputPoint > MaxPoint Then
            Call Beep()
            InputPoint = Str$(MaxPoint)
        ElseIf InputPoint < 1 Then
            Call Beep()
            InputPoint = Str$(1)
        ElseIf InputPoint Mod 2 = 0 Then    '分割数は元状で設定するため、偶数は認めない。奇数に１数を加える
            Call Beep()
            InputPoint = Str$(InputPoint + 1)
        End If
        PointFrq.Text = Str$(InputPoint)
        If Chk_Sys_Paramater() = False Then
            Call Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If
    End Sub

    Private Sub Ep_Leave(sender As Object, e As System.EventArgs) Handles Ep.Leave
        Dim UTL1 As New UTL1

        InputEp = UTL1.KMG(Ep.Text)
        ' A non-positive Ep is replaced by 1.
        If InputEp <= 0.0# Then
            Call Beep()
            InputEp = 1.0#
        End If
        Ep.Text = InputEp
        If Chk_Sys_Paramater() = False Then
            Call Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If
    End Sub

    Private Sub FrqWidth_Leave(sender As Object, e As System.EventArgs) Handles FrqWidth.Leave
        Dim UTL1 As New UTL1

        InputSpan = UTL1.KMG(FrqWidth.Text)
        ' A span of zero or less turns sweep mode off, and a negative span is first set to 0.
        If (InputSpan < 0.0#) Then
            Call Beep()
            InputSpan = 0.0#
            FrqSweep = False
        ElseIf InputSpan = 0.0# Then
            Call Beep()
            FrqSweep = False
        End If
        If FrqSweep = False Then
            StaFrq.Enabled = False
            StpFrq.Enabled = False
            FrqWidth.Enabled = False
            PointFrq.Enabled = False
            ' Changing Checked raises FrqSweepMode_CheckedChanged, which repeats the enable logic
            ' and re-checks OK.
            FrqSweepMode.Checked = False
        Else
            StaFrq.Enabled = True
            StpFrq.Enabled = True
            FrqWidth.Enabled = True
            PointFrq.Enabled = True
            FrqSweepMode.Checked = True
        End If
        ' Unlike a center edit, a span edit keeps the span and moves the center. Example: center
        ' 10 with span 40 gives start -10, which becomes start 1, center 21 and stop 41.
        InputStartFrq = InputCenterFrq - InputSpan / 2.0#
        If InputStartFrq <= 0.0# Then
            InputStartFrq = 1.0#
            InputCenterFrq = InputStartFrq + InputSpan / 2.0#
        End If
        InputStopFrq = InputStartFrq + InputSpan
        StaFrq.Text = UTL1.GMK(InputStartFrq)
        StpFrq.Text = UTL1.GMK(InputStopFrq)
        CtrFrq.Text = UTL1.GMK(InputCenterFrq)
        FrqWidth.Text = UTL1.GMK(InputSpan)
        If Chk_Sys_Paramater() = False Then
            Call Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If
    End Sub

    Private Sub ZoImag_TextChanged(sender As System.Object, e As System.EventArgs) Handles ZoImag.TextChanged

    End Sub
End Class
