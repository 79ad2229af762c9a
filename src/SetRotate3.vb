' Dialog that takes a line impedance and a line length and, on Close, turns them into a rotated
' copy of every data point as a new marker set. Load reads the length mode from ParamRotate.Mode
' (21, 22 or 23), sizes both scroll bars for it, and then fills the two text boxes. Each box is
' kept in step with its bar: typed text goes into the bar through the ResetScroll methods, and bar
' moves go into the text through the Scroll handlers. Set copies both texts into ParamRotate,
' raises FragR and redraws the main window. Close rotates the points only while FragR is raised,
' and Cancel just clears it.
Imports Mr_Smith_ver3.Mr_Smith_common

Public Class SetRotate3
    ''' <summary>
    ''' Rotateフォーム上に次を表示
    ''' (1) 開始位置のマーカー名
    ''' (2) 回転モード：(Ln,Cn,Ln/w,Cn/w)
    ''' (3) 特性インピーダンスの入力
    ''' (4) 線路の長さの入力
    ''' 各ScrollBarの中央値(0)に初期化する。
    ''' 「close」ボタンおよびScrollBarにイベント処理プログラムを作らない限り、ScrollBarを動かしても値は変わらない。
    ''' </summary>
    Private Sub SetRotate3_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' The three mode codes are repeated as local constants in several methods here, so a new
        ' mode has to be added to every Select Case that uses them.
        Const ModeElectricLength As Integer = 21        'Ln
        Const ModeCapasitance As Integer = 22           'Cn
        Const ModeDegree As Integer = 23                'Deg

        ' タイトル，スクロールバーの表示位置の設定et al.
        Text = Microsoft.VisualBasic.Left(ParamRotate.Title, ParamRotate.LenTitle)
        Location = New Point(DialogPosition.x, DialogPosition.y)
        AcceptButton = SetButton
        CancelButton = CanselButton
        ' FragR starts False on every load, so Close leaves the markers alone unless Set is
        ' pressed while this dialog is open.
        ParamRotate.FragR = False

        ' Only the Ln mode shows the SetEp group and fills it from the shared Ep value. A Mode
        ' outside 21 to 23 leaves the bars at their designer settings and the unit label
        ' unchanged.
        Select Case ParamRotate.Mode
            Case ModeElectricLength: ' Ln
                SetEp.Visible = True
                Ep.Text = CStr(Mr_Smith_common.Ep)
                Unit.Text = "m"
                InitScrollLN()
            Case ModeCapasitance: 'Cn/w
                SetEp.Visible = False
                Unit.Text = "λ"
                InitScrollLNw()
            Case ModeDegree: 'Degree
                SetEp.Visible = False
                Unit.Text = "deg"
                InitScrollLNp()
        End Select

        ' This runs after the bar ranges are set, because it calls ResetScrollZL and
        ' ResetScrollLn, which map the text into those ranges.
        InitRotateFormLN()

    End Sub
    ''' <summary>
    ''' Leaving a text box re-syncs its bar with what was typed, so the bar matches the text before
    ''' Set reads it.
    ''' </summary>
    Private Sub ElementValueZL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ElementValueZL.Leave
        ResetScrollZL()
        AcceptButton = SetButton
        CancelButton = CancelButton

    End Sub
    Private Sub ElementValueIm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ElementValueLn.Leave
        ResetScrollLn()
        AcceptButton = SetButton
        CancelButton = CancelButton
    End Sub

    Private Sub SetButton_Click(sender As Object, e As System.EventArgs) Handles SetButton.Click
        ' スクロールバー中央値への書き戻し，パラメータへの記録，描画の間は書き戻し更新が続いてくるのを避ける。
        Dim dc1 As New Draw_Chart()
        ' Both bars are re-synced first, so the texts stored below are the ones ResetScroll wrote
        ' back.
        ResetScrollZL()
        ResetScrollLn()
        ParamRotate.Elvalue = ElementValueZL.Text
        ParamRotate.Elvalue2 = ElementValueLn.Text
        ' Raising FragR is what lets CloseButton_Click commit the rotation. Pressing Set again
        ' just overwrites Elvalue and Elvalue2.
        ParamRotate.FragR = True
        Cursor = Cursors.WaitCursor
        dc1.RedrawMainWindow() 'Closeで戻ってきた時にWaitCursorが残る対応
        Cursor = Cursors.Default
        AcceptButton = SetButton
        CancelButton = CanselButton
    End Sub
    ''' <summary>
    ''' Closeボタン押し
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    Private Sub CloseButton_Click(sender As System.Object, e As System.EventArgs) Handles CloseButton.Click
        Dim rot1 As New Rotation
        Dim mkr1 As New Mr_Smith_Marker
        Const ModeElectricLength As Integer = 21        'Ln
        Const ModeCapasitance As Integer = 22           'Cn
        Const ModeDegree As Integer = 23                'Deg

        ' The rotation commits only if Set was pressed and Tmp(1) differs from Tmp(0) in its real
        ' or its imaginary part. For example, (0.5, 0.2) against (0.5, 0.3) differ in Im, so the
        ' rotation commits, while equal points skip straight to closing.
        If (ParamRotate.FragR = True) AndAlso
            Not (Tmp(1).Re = Tmp(0).Re And Tmp(1).Im = Tmp(0).Im) Then
            mkr1.IncrimentMrkIndex()
            Dim df1 As Boolean '変更データフラグ
            ' Every sweep point from 0 to Sys.Point - 1 is rotated with the routine for the
            ' current mode. df1 is True for exactly one index, so with Sys.Point 201 and
            ' Active_frq 50, only i1 = 50 is flagged.
            For i1 As Integer = 0 To Sys.Point - 1
                '変更周波数データフラグ処理
                If i1 = Active_frq Then 'データ点のもっとも低い周波数からアクティブマーカーのスイープ周波数の点を抜き出す。
                    df1 = True
                Else
                    df1 = False
                End If
                Select Case ParamRotate.Mode
                    Case ModeElectricLength: rot1.RotateNewMarkerLN(df1, i1)
                    Case ModeCapasitance: rot1.RotateNewMarkerLNW(df1, i1)
                    Case ModeDegree: rot1.RotateNewMarkerLNP(df1, i1)
                End Select
            Next 'Sys.point
            ' Once the new marker set is built, the last marker becomes active and both stored
            ' values return to zero.
            ActiveMarker = LastMarker
            ParamRotate.Elvalue = 0
            ParamRotate.Elvalue2 = 0
        End If '.FragR=True
        ' FragR is cleared on both paths, so the next opening starts with no pending rotation.
        ParamRotate.FragR = False
        MkrSave = False
        Me.Close()
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Cancel drops a pending Set without touching the marker data.
    ''' </summary>
    Private Sub CanselButton_Click(sender As System.Object, e As System.EventArgs) Handles CanselButton.Click
        If ParamRotate.FragR = True Then
            ParamRotate.FragR = False
        End If
        Me.Close()
        Me.Dispose()
    End Sub
    Private Sub InitRotateFormLN()

        ' The marker name is cut to LenMarkerWord characters. ZL starts from the real part of Zo
        ' and the length starts from 0, and each is followed by a bar re-sync.
        Marker.Text = Microsoft.VisualBasic.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = "Port extention with line"

        ElementValueZL.Text = Zo.Re
        ResetScrollZL()

        ElementValueLn.Text = "0"
        ResetScrollLn()

    End Sub
    ''' <summary>
    ''' ScrollBarのパラメータ
    ''' Maximum, Minimum,
    ''' Value,LargeChange,SmallChange の設定
    ''' 長さ　Ln
    ''' </summary>
    Private Sub InitScrollLN()
        ' In the Ln mode both bars span -10000 to 10000 with the thumb at 0; the arrows move 1
        ' step and clicks in the track move 10.
        VScroll1.Maximum = 10000
        VScroll1.Minimum = -10000
        VScroll1.Value = 0
        VScroll1.LargeChange = 10
        VScroll1.SmallChange = 1

        VScroll2.Maximum = 10000
        VScroll2.Minimum = -10000
        VScroll2.Value = 0
        VScroll2.LargeChange = 10
        VScroll2.SmallChange = 1

    End Sub
    ''' <summary>
    ''' ScrollBarのパラメータ
    ''' Maximum, Minimum,
    ''' Value,LargeChange,SmallChange の設定
    ''' 角度deg
    ''' </summary>
    Private Sub InitScrollLNp()    'Degree
        VScroll1.Maximum = 10000
        VScroll1.Minimum = -10000
        VScroll1.Value = 0
        VScroll1.LargeChange = 10
        VScroll1.SmallChange = 1

        ' The length bar is narrower in degree mode, -1000 to 1000, and VScroll2_Scroll and
        ' ElementValueLn_TextChanged further hold the angle to -180..180.
        VScroll2.Maximum = 1000
        VScroll2.Minimum = -1000
        VScroll2.Value = 0
        VScroll2.LargeChange = 10
        VScroll2.SmallChange = 1

    End Sub
    Private Sub InitScrollLNw()    '波長
        VScroll1.Maximum = 10000
        VScroll1.Minimum = -10000
        VScroll1.Value = 0
        VScroll1.LargeChange = 10
        VScroll1.SmallChange = 1

        ' In wavelength mode the length bar spans -500 to 500, while the ZL bar keeps the same
        ' range as in the other modes.
        VScroll2.Maximum = 500
        VScroll2.Minimum = -500
        VScroll2.Value = 0
        VScroll2.LargeChange = 10
        VScroll2.SmallChange = 1

    End Sub
    ''' <summary>
    ''' EelementValueZLにもっとも近い値のScroollBar1を設定する
    ''' </summary>
    Private Sub ResetScrollZL()
        Dim rot1 As New Rotation
        Dim cmn As New Mr_Smith_common
        Dim vStr As String = ElementValueZL.Text
        Dim sbValue1 As Integer

        'Rotation
        rot1.SetCountSTD2(vStr, sbValue1)
        sbValue1 = cmn.InvScroll(sbValue1, VScroll1.Maximum, VScroll1.Minimum)
        VScroll1.Value = sbValue1
        ElementValueZL.Text = vStr

    End Sub
    Private Sub ResetScrollLn()
        Dim rot1 As New Rotation
        Dim cmn As New Mr_Smith_common
        Dim vStr As String

        Const ModeElectricLength As Integer = 21        'Ln
        Const ModeCapasitance As Integer = 22           'Cn
        Const ModeDegree As Integer = 23                'Deg

        Dim sbValue2 As Integer
        ' Nothing gives 0.0 here, so a Mode outside 21 to 23 leaves the count at zero when it
        ' reaches InvScroll.
        Dim sbValue3 As Double = Nothing

        vStr = ElementValueLn.Text

        'Rotation
        Select Case ParamRotate.Mode
            Case ModeElectricLength ' ModeElectricLength 21
                rot1.SetCountLn(vStr, sbValue3)
            Case ModeCapasitance ' ModeCapasitance 22
                rot1.SetCountLnw(vStr, sbValue3)
            Case ModeDegree ' ModeDegree 23
                rot1.SetCountLnp(vStr, sbValue3)
        End Select

        sbValue3 = cmn.InvScroll(sbValue3, VScroll2.Maximum, VScroll2.Minimum)
        sbValue2 = CInt(sbValue3)

        VScroll2.Value = sbValue2
        ElementValueLn.Text = vStr

    End Sub

    Private Sub VScroll1_Scroll(sender As System.Object, e As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
        ' スクロールバー１につながるテキストボックスの値を更新する。
        Dim deg2 As Double
        Dim rot1 As New Rotation 'クラス　作成
        Dim cmn As New Mr_Smith_common
        Dim util1 As New UTL1
        ParamRotate.Frag = False
        ' InvScroll is applied to the raw bar value before clamping. A negative result is held at
        ' 0 and the thumb moves to position 0, so ZL never shows a negative value.
        Dim sbValue As Integer = cmn.InvScroll(e.NewValue, VScroll1.Maximum, VScroll1.Minimum)
        If sbValue < 0 Then
            sbValue = 0
            e.NewValue = 0
        End If

        ' The text is the step count times the scale from CounterConst(True), formatted by GMK;
        ' for example, 40 steps at a scale of 0.5 gives 20 before formatting.
        deg2 = rot1.CounterConst(True)
        ElementValueZL.Text = util1.GMK(sbValue * deg2)
        ParamRotate.Frag = True

    End Sub
    Private Sub VScroll2_Scroll(sender As System.Object, e As System.Windows.Forms.ScrollEventArgs) Handles VScroll2.Scroll
        Dim deg1 As Double
        Dim rot1 As New Rotation 'クラス　作成
        Dim cmn As New Mr_Smith_common
        Dim util1 As New UTL1
        Dim sbValue3 As Integer

        Const ModeElectricLength As Integer = 21        'Ln
        Const ModeCapasitance As Integer = 22           'Cn
        Const ModeDegree As Integer = 23 'Deg

        ParamRotate.Frag = False
        ' After InvScroll maps the raw value, the mode picks the clamp: Ln and Cn allow no
        ' negative length, and degree mode allows -180 to 180.
        sbValue3 = cmn.InvScroll(e.NewValue, VScroll2.Maximum, VScroll2.Minimum)

        Select Case ParamRotate.Mode
            Case ModeElectricLength
                If sbValue3 < 0 Then
                    sbValue3 = 0
                    e.NewValue = 0
                End If
            Case ModeCapasitance
                If sbValue3 < 0 Then
                    sbValue3 = 0
                    e.NewValue = 0
                End If
            ' In degree mode the bar spans -1000..1000, but the angle is held to -180..180. The
            ' angle is set to the limit, and the limit is mapped back through InvScroll so the
            ' thumb stays there.
            Case ModeDegree
                ' For example, a result of -250 becomes -180.
                If sbValue3 < -180 Then
                    sbValue3 = -180
                    e.NewValue = cmn.InvScroll(-180, VScroll2.Maximum, VScroll2.Minimum)
                ElseIf sbValue3 > 180 Then
                    sbValue3 = 180
                    e.NewValue = cmn.InvScroll(180, VScroll2.Maximum, VScroll2.Minimum)
                End If

        End Select

        ' CounterConst(False) gives the scale for the length bar, just as CounterConst(True) does
        ' for the ZL bar.
        deg1 = rot1.CounterConst(False)
        ElementValueLn.Text = util1.GMK(sbValue3 * deg1)
        ParamRotate.Frag = True

    End Sub

    Private Sub ElementValueZL_TextChanged(sender As System.Object, e As System.EventArgs) Handles ElementValueZL.TextChanged
        Dim util1 As New UTL1
        ' A negative impedance is replaced by zero and the bar is reset to 0. Setting Text raises
        ' TextChanged again, and that second pass sees 0 and changes nothing.
        If util1.KMG(ElementValueZL.Text) < 0.0 Then
            ElementValueZL.Text = util1.GMK(0.0)
            VScroll1.Value = 0
        End If
    End Sub

    Private Sub ElementValueLn_TextChanged(sender As System.Object, e As System.EventArgs) Handles ElementValueLn.TextChanged

        Const ModeElectricLength As Integer = 21        'Ln
        Const ModeCapasitance As Integer = 22           'Cn
        Const ModeDegree As Integer = 23 'Deg

        Dim n1 As Double
        Dim util1 As New UTL1
        Dim cmn As New Mr_Smith_common
        ' KMG parses the text to a number. The clamps below mirror VScroll2_Scroll, so typed
        ' values obey the same limits as bar moves.
        n1 = util1.KMG(ElementValueLn.Text)
        Select Case ParamRotate.Mode
            Case ModeElectricLength
                If n1 < 0.0 Then
                    ElementValueLn.Text = util1.GMK(0.0)
                    VScroll2.Value = 0
                End If
            Case ModeCapasitance
                If n1 < 0.0 Then
                    ElementValueLn.Text = util1.GMK(0.0)
                    VScroll2.Value = 0
                End If
            Case ModeDegree
                Const c180 As Double = 180.0
                ' Exit Sub after the lower clamp skips the upper check, since -180 cannot exceed
                ' 180. For example, -200 becomes -180 and 250 becomes 180.
                If n1 < -c180 Then
                    ElementValueLn.Text = util1.GMK(-c180)
                    VScroll2.Value = cmn.InvScroll(-180, VScroll2.Maximum, VScroll2.Minimum)
                    Exit Sub
                End If
                If n1 > c180 Then
                    ElementValueLn.Text = util1.GMK(c180)
                    VScroll2.Value = cmn.InvScroll(180, VScroll2.Maximum, VScroll2.Minimum)
                End If
        End Select

    End Sub

End Class
