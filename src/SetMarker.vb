''' <summary>
''' Dialog that assigns values to one marker at every frequency point, either from a clicked chart
''' position or from two typed numbers (R/X, G/B or magnitude/phase). All marker data lives in
''' shared members of Mr_Smith_common. Load either backs up the active marker's entries for editing
''' or moves to a new marker, then fills the frequency list with one row per point. SET saves typed
''' values to the selected rows, keeps the dialog open and refreshes through RepeatMarkerSetting. OK
''' saves or checks completeness and closes with EndStatus True, while Cancel restores the backup or
''' steps LastMarker back.
''' </summary>
Public Class SetMarker
    Private Sub SetMarker_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        'ダイアログデータ呼び出し
        ' Instances are created only to call their methods; the marker state itself is held in
        ' shared members of Mr_Smith_common.
        Dim MSmith_Marker As New Mr_Smith_Marker
        Dim utl As New UTL1
        Dim Sts As MarkerSettingStatus = Mr_Smith_common.MkrSetSts
        Dim Msts As MarkerSettingStatus = Mr_Smith_common.MkrSetSts
        Dim kV As Integer
        Dim Mchk As Boolean = False

        'ダイアログ表示位置設定
        Me.Location = New System.Drawing.Point(Mr_Smith_common.DialogPosition.x, Mr_Smith_common.DialogPosition.y)
        ' Cleared here so that only OK_button_Click can report a finished setting. Closing through
        ' Cancel or the window frame leaves it False.
        Mr_Smith_common.MkrSetSts.EndStatus = False

        ' MkrMod True means an existing marker is being edited. Its entries are backed up first so
        ' Cancel can restore them.
        If Mr_Smith_common.MkrMod = True Then
            BackUpMarkers()

            ' False makes GenFrequencyTextData show the stored values, so the user sees what is
            ' being edited.
            Mchk = False
            MkNum.Text = "No." & Str(Mr_Smith_common.ActiveMarker)
            OK_button.Enabled = True
        Else
            ' When Cancel has dropped LastMarker back to 0 it sets Clear True, so the increment is
            ' skipped here and marker 0 is reused.
            If Mr_Smith_common.MkrSetSts.Clear = False Then
                Call MSmith_Marker.IncrimentMrkIndex()
            End If

            Mr_Smith_common.ActiveMarker = Mr_Smith_common.LastMarker
            ' A new marker has nothing stored yet, so Mchk True forces every row to read "not set"
            ' whatever is left in the array.
            Mchk = True
            MkNum.Text = "No." & Str(Mr_Smith_common.LastMarker)
            ' In a sweep the values are entered per frequency with SET, so OK stays disabled until
            ' RepeatMarkerSetting finds them complete.
            If Mr_Smith_common.Sys.FrqSweep = True Then
                OK_button.Enabled = False : SET_Button.Enabled = True
            Else
                OK_button.Enabled = True : SET_Button.Enabled = False
            End If

        End If


        'frequencyリストボックスクリア

        Dim prompt2 As String

        frequency.Items.Clear()

        'frequencyリストボックス生成

        For kV = 0 To (Mr_Smith_common.Sys.Point - 1)
            prompt2 = utl.GMK(Mr_Smith_common.frequency(kV))
            prompt2 = prompt2 & "Hz : "
            ' Each row reads as the formatted frequency, "Hz : ", then the value or "not set". The
            ' row index matches the frequency index kV, which the save loops rely on through
            ' GetSelected(kV).
            prompt2 = prompt2 & GenFrequencyTextData(kV, Mchk)
            frequency.Items.Add(prompt2)
        Next

        'マーカ入力エリア設定
        Dim prompt5 As String

        If Mr_Smith_common.Sys.FrqSweep = False Then
            prompt5 = "を設定してください"
        Else
            prompt5 = "と周波数を設定して下さい"
        End If

        ' This must come after the list is filled, because SetSelected needs the rows to exist.
        SelectAllFrequency()

        frequency.Enabled = True

        ' This runs last because the opMouse case re-enables OK and disables SET, overriding the
        ' states chosen above.
        InitMarkerSettingTxtBox(prompt5)

    End Sub

    Private Sub BackUpMarkers()
        'マーカをバックアップ
        Dim i As Integer

        For i = 0 To (Mr_Smith_common.Sys.Point - 1)
            ' Only the ActiveMarker column is copied, one entry per frequency point.
            ' ResaveBackupMarkers writes the same range back.
            Mr_Smith_common.BUMkr(i) = Mr_Smith_common.Mkr(i, Mr_Smith_common.ActiveMarker)
        Next
    End Sub

    Private Sub ResaveBackupMarkers()
        'バックアップしたマーカデータを復帰
        Dim i As Integer

        For i = 0 To (Mr_Smith_common.Sys.Point - 1)
            Mr_Smith_common.Mkr(i, Mr_Smith_common.ActiveMarker) = Mr_Smith_common.BUMkr(i)
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the list and the OK state after SET, or after OK refused to close, so newly saved
    ''' values appear in the rows.
    ''' </summary>
    Private Sub RepeatMarkerSetting()
        Dim MSmith_Marker As New Mr_Smith_Marker
        Dim utl As New UTL1
        Dim Sts As MarkerSettingStatus = Mr_Smith_common.MkrSetSts
        Dim Msts As MarkerSettingStatus = Mr_Smith_common.MkrSetSts
        Dim kV As Integer
        Dim Mchk As Boolean = True
        Dim Mset As Boolean = False

        ' Its result only decides whether OK is enabled in sweep mode, which is the case that
        ' needs every frequency set.
        Mchk = MSmith_Marker.ChkAllFrqMkrSetting()
        If Mr_Smith_common.MkrMod = True Then
            'マーカミュータブルモードの場合は
            'OKボタンを常にイネーブル
            Mset = False
            OK_button.Enabled = True
        ElseIf Mr_Smith_common.Sys.FrqSweep = False Then
            'マーカ周波数がシングルの場合は

            OK_button.Enabled = True
        Else
            If Mchk = True Then
                Mset = False
                OK_button.Enabled = True
            Else
                ' Mset is False on every path here. The rows therefore always show stored values,
                ' and in sweep mode the branch that selects row 0 is taken.
                Mset = False
                OK_button.Enabled = False
            End If
        End If

        'frequencyリストボックスクリア
        Dim prompt2 As String

        frequency.Items.Clear()

        'frequencyリストボックス生成

        For kV = 0 To (Mr_Smith_common.Sys.Point - 1)
            prompt2 = utl.GMK(Mr_Smith_common.frequency(kV))
            prompt2 = prompt2 & "Hz : "
            prompt2 = prompt2 & GenFrequencyTextData(kV, Mset)
            frequency.Items.Add(prompt2)
        Next

        'マーカ入力エリア設定
        Dim prompt5 As String

        If Mr_Smith_common.Sys.FrqSweep = False Then
            prompt5 = "を設定してください"
            SelectAllFrequency()

        Else
            If Mset = True Then
                prompt5 = "と周波数を設定して下さい"
                SelectAllFrequency()
            Else
                prompt5 = "と周波数を設定して下さい"
                ' The list was just cleared and rebuilt, so row 0 ends up as the only selected row
                ' for the next SET.
                frequency.SelectedIndex = 0
            End If
        End If

        frequency.Enabled = True

        InitMarkerSettingTxtBox(prompt5)
    End Sub

    ''' <summary>
    ''' Returns "not set" when the caller forces it (Mchk True) or when the entry's Check flag is
    ''' False. Despite the local name Unset, the stored value is shown only when Check is True.
    ''' </summary>
    Private Function GenFrequencyTextData(i As Integer, Mchk As Boolean) As String
        Dim cmn As New Mr_Smith_common
        Dim Z As COMPLEX

        Z.Re = Mr_Smith_common.Mkr(i, Mr_Smith_common.ActiveMarker).Re
        Z.Im = Mr_Smith_common.Mkr(i, Mr_Smith_common.ActiveMarker).Im
        Dim tp As Integer = Mr_Smith_common.Mkr(i, Mr_Smith_common.ActiveMarker).Tp
        Dim Unset As Boolean = Mr_Smith_common.Mkr(i, Mr_Smith_common.ActiveMarker).Check
        If Mchk = True Then
            GenFrequencyTextData = "not set"
        ElseIf Unset = False Then
            GenFrequencyTextData = "not set"
        Else
            GenFrequencyTextData = cmn.GenMkrDispTxt(Z, tp)
        End If

    End Function

    Private Sub SelectAllFrequency()
        Dim kA As Short

        ' Selects rows 0 to Sys.Point - 1, which is the same range the build loops add.
        For kA = 0 To (Mr_Smith_common.Sys.Point - 1)
            frequency.SetSelected(kA, True)
        Next

    End Sub

    ''' <summary>
    ''' Comment is the prompt suffix. The parameter shadows the form's Comment label, which is why
    ''' the label is reached as Me.Comment at the end.
    ''' </summary>
    Private Sub InitMarkerSettingTxtBox(Comment As String)
        'インピーダンススミスチャートの場合の初期設定
        Dim cmn As New Mr_Smith_common
        Dim ZM As COMPLEX
        Dim Dtp As Integer
        Dim Sts As Integer = Mr_Smith_common.MkrSetSts.Command

        Select Case Sts
            ' Mouse mode shows the clicked point as read-only text instead of the two input boxes.
            Case opMouse
                Zvalue.Visible = True
                Zvalue.Enabled = True

                ZRe.Visible = False
                ZRe.Enabled = False
                ZIm.Visible = False
                ZIm.Enabled = False
                j.Visible = False
                Unit.Visible = False

                SET_Button.Enabled = False
                OK_button.Enabled = True

                ZM.Re = Mr_Smith_common.MkrSetSts.MousePoint.Re
                ZM.Im = Mr_Smith_common.MkrSetSts.MousePoint.Im

                ' chZ and chI both format as an impedance, and chY formats as an admittance.
                Select Case Mr_Smith_common.MkrSetSts.MarkerType
                    Case chZ, chI
                        Dtp = mkZ
                    Case chY
                        Dtp = mkY
                End Select
                Zvalue.Text = cmn.GenMkrDispTxt(ZM, Dtp)
                ' The whole prompt is replaced here, so the suffix passed in is dropped in mouse
                ' mode.
                Comment = "マウスカーソルの値をマーカに設定します"
            Case opRX
                Zvalue.Visible = False
                Zvalue.Enabled = False

                ZRe.Visible = True
                ZRe.Enabled = True
                ZRe.Text = ""
                ZIm.Visible = True
                ZIm.Enabled = True
                ZIm.Text = ""
                j.Visible = True
                j.Text = "+j"
                Unit.Visible = True
                Unit.Text = "Ω"
                ' For example, with a sweep the label reads "インピーダンスと周波数を設定して下さい".
                Comment = "インピーダンス" & Comment
            Case opGB
                Zvalue.Visible = False
                Zvalue.Enabled = False

                ZRe.Visible = True
                ZRe.Enabled = True
                ZRe.Text = ""
                ZIm.Visible = True
                ZIm.Enabled = True
                ZIm.Text = ""
                j.Visible = True
                j.Text = "+j"
                Unit.Visible = True
                Unit.Text = "S"
                Comment = "アドミッタンス" & Comment
            Case opMagPhase
                Zvalue.Visible = False
                Zvalue.Enabled = False

                ZRe.Visible = True
                ZRe.Enabled = True
                ZRe.Text = ""
                ZIm.Visible = True
                ZIm.Enabled = True
                ZIm.Text = ""
                j.Visible = True
                ' In this mode ZRe holds the magnitude and ZIm holds the angle in degrees.
                j.Text = "U∠"
                Unit.Visible = True
                Unit.Text = "deg"
                Comment = "反射係数" & Comment
        End Select

        Me.Comment.Text = Comment

    End Sub

    Private Sub OK_button_Click(sender As System.Object, e As System.EventArgs) Handles OK_button.Click
        'ダイアログ OK ボタンがクリックされた時の処理
        Dim cmn As New Mr_Smith_common
        Dim utl As New UTL1
        Dim MSmith_Marker As New Mr_Smith_Marker
        Dim Mchk As Boolean = MSmith_Marker.ChkAllFrqMkrSetting()
        Dim kV As Integer
        Dim rZ, iZ, reZ, imZ As Double, mtp As Integer, ntp As Integer
        Dim Z As COMPLEX
        Dim CouseSts As Boolean = True  'ダイアログを閉じる場合 True

        'マーカ保存可能かどうかを判定する

        Dim KoA As Boolean = True                'KoA as Boolean = noEntry or All  前者はTrue 後者(フルレンジでインピーダンス両方入力) はFalse
        Dim SetNextMkr As Boolean = True         '次のマーカに進むかどうか


        ' Because of And, KoA stays True only when both boxes are empty. Text in either box counts
        ' as an entry.
        If ZRe.Text = "" And ZIm.Text = "" Then
            KoA = True
        Else
            KoA = False
        End If

        ' Outcomes: mouse mode saves and closes. Single frequency saves and closes when text was
        ' typed, or closes without saving when every frequency is set. A sweep closes only when
        ' everything is set, and typed text is not saved by OK. Any other case beeps and stays
        ' open.
        If Mr_Smith_common.MkrSetSts.Command = opMouse Then
            SetNextMkr = True : CouseSts = True
        ElseIf Mr_Smith_common.Sys.FrqSweep = False Then

            'シングル周波数である場合

            If KoA = False Then
                SetNextMkr = True : CouseSts = True


            ElseIf Mchk = True Then
                SetNextMkr = False : CouseSts = True
            Else
                SetNextMkr = False : CouseSts = False
                Call Beep()
                ' The dialog stays open, and the rebuild shows the user which rows are still "not
                ' set".
                Call RepeatMarkerSetting()
            End If

        ElseIf Mchk = True Then
            'マルチ周波数である場合
            SetNextMkr = False : CouseSts = True

        Else

            SetNextMkr = False : CouseSts = False
            Call Beep()
            Call RepeatMarkerSetting()

        End If

        If SetNextMkr = True Then

            Select Case Mr_Smith_common.MkrSetSts.Command
                Case opMouse
                    Select Case Mr_Smith_common.MkrSetSts.MarkerType
                        Case chZ
                            mtp = mkZ
                        Case chY
                            mtp = mkY
                        Case chI
                            mtp = mkZ
                    End Select
                    ntp = 0

                    reZ = Mr_Smith_common.MkrSetSts.MousePoint.Re
                    imZ = Mr_Smith_common.MkrSetSts.MousePoint.Im
                    ' The mouse point is converted by GammatoZ into rZ and iZ before saving,
                    ' whereas the typed modes pass their numbers through KMG unchanged in meaning.
                    cmn.GammatoZ(reZ, imZ, rZ, iZ)
                Case opRX
                    mtp = mkZ
                    ntp = 0
                    rZ = utl.KMG(ZRe.Text)
                    iZ = utl.KMG(ZIm.Text)
                Case opGB
                    mtp = mkY
                    ntp = 0
                    rZ = utl.KMG(ZRe.Text)
                    iZ = utl.KMG(ZIm.Text)
                Case opMagPhase
                    mtp = mkS
                    ntp = 0
                    rZ = utl.KMG(ZRe.Text)
                    iZ = utl.KMG(ZIm.Text)
            End Select

            ' The same value goes to every selected row, so selecting several frequencies sets
            ' them all at once.
            For kV = 0 To (Mr_Smith_common.Sys.Point - 1)
                If frequency.GetSelected(kV) = True Then
                    Z.Re = 0
                    Z.Im = 0
                    Call MSmith_Marker.SaveMarkerA(CShort(kV), rZ, iZ, mtp, "", ntp, Z)
                End If
            Next

        End If

        If CouseSts = True Then
            ' Leaving edit mode here keeps a later Load from backing up and editing the old marker
            ' again.
            Mr_Smith_common.MkrMod = False

            'ダイアログを消す条件がそろった場合

            Mr_Smith_common.MkrSetSts.EndStatus = True
            Mr_Smith_common.MkrSetSts.Clear = False

            Mr_Smith.MaskRedraw = True
            Mr_Smith_common.MkrSave = False

            Me.Close()
            Me.Dispose()
        End If

    End Sub

    Private Sub Cansel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cansel_Button.Click
        'ダイアログ Cancel ボタンがクリックされた時の処理
        If Mr_Smith_common.MkrMod = True Then
            ' Edit mode puts back the entries copied in Load, which undoes any SET presses made
            ' during this dialog.
            Call ResaveBackupMarkers()
            Mr_Smith_common.MkrMod = False
        Else
            'マーカインクリメント済みであれば、デクリメントする
            If Mr_Smith_common.LastMarker > 0 Then
                ' For example, if Load advanced LastMarker to 3, Cancel returns it to 2 and the
                ' next Load advances again.
                Mr_Smith_common.LastMarker = Mr_Smith_common.LastMarker - 1
                Mr_Smith_common.MkrSetSts.Clear = False
            Else
                Mr_Smith_common.LastMarker = 0
                ' At 0 there is nothing to step back. Clear True tells the next Load not to
                ' increment, so marker 0 is offered again.
                Mr_Smith_common.MkrSetSts.Clear = True
            End If
            Mr_Smith_common.ActiveMarker = Mr_Smith_common.LastMarker
            Mr_Smith_common.MkrSetSts.EndStatus = False
        End If
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub SetMarker_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize

        Dim xP As Integer
        Dim yP As Integer


        ' The width is fixed at 272, and only the height follows the user. For a height of 400,
        ' the list becomes 282 high and all three buttons sit at y 335.
        Me.Width = 272
        frequency.Height = Me.Height - 118

        xP = 38
        yP = Me.Height - 65
        SET_Button.Location = New Point(xP, yP)

        xP = 101
        yP = Me.Height - 65
        OK_button.Location = New Point(xP, yP)

        xP = 165
        yP = Me.Height - 65
        Cansel_Button.Location = New Point(xP, yP)

    End Sub

    Private Sub frequency_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles frequency.MouseClick

        ' A mouse-picked value applies to every frequency, so clicking a row just beeps and
        ' selects all rows again.
        If Mr_Smith_common.MkrSetSts.Command = opMouse Then
            Beep()
            Call SelectAllFrequency()
            OK_button.Focus()
        Else
            ZRe.Focus()
        End If


    End Sub
    Private Sub SET_Button_Click(sender As Object, e As EventArgs) Handles SET_Button.Click
        Dim cmn As New Mr_Smith_common
        Dim utl As New UTL1
        Dim MSmith_Marker As New Mr_Smith_Marker
        Dim kV As Integer
        Dim rZ, iZ, reZ, imZ As Double, mtp As Integer, ntp As Integer
        Dim Z As COMPLEX
        Dim KoA As Boolean = True                'KoA as Boolean = noEntry or All  前者はTrue 後者(フルレンジでインピーダンス両方入力) はFalse

        If ZRe.Text = "" And ZIm.Text = "" Then
            KoA = True
        Else
            KoA = False
        End If

        ' SET needs typed text. With both boxes empty it only beeps, and the code below still
        ' clears the boxes and refreshes the list.
        If KoA = False Then
            Select Case Mr_Smith_common.MkrSetSts.Command
                Case opMouse
                    Select Case Mr_Smith_common.MkrSetSts.MarkerType
                        Case chZ
                            mtp = mkZ
                        Case chY
                            mtp = mkY
                        Case chI
                            mtp = mkZ
                    End Select
                    ntp = 0

                    reZ = Mr_Smith_common.MkrSetSts.MousePoint.Re
                    imZ = Mr_Smith_common.MkrSetSts.MousePoint.Im
                    cmn.GammatoZ(reZ, imZ, rZ, iZ)
                Case opRX
                    mtp = mkZ
                    ntp = 0
                    rZ = utl.KMG(ZRe.Text)
                    iZ = utl.KMG(ZIm.Text)
                Case opGB
                    mtp = mkY
                    ntp = 0
                    rZ = utl.KMG(ZRe.Text)
                    iZ = utl.KMG(ZIm.Text)
                Case opMagPhase
                    mtp = mkS
                    ntp = 0
                    rZ = utl.KMG(ZRe.Text)
                    iZ = utl.KMG(ZIm.Text)
            End Select

            For kV = 0 To (Mr_Smith_common.Sys.Point - 1)
                If frequency.GetSelected(kV) = True Then
                    Z.Re = 0
                    Z.Im = 0
                    ' This saves the same way as OK, but the dialog stays open so other
                    ' frequencies can be chosen and set next.
                    Call MSmith_Marker.SaveMarkerA(CShort(kV), rZ, iZ, mtp, "", ntp, Z)
                End If
            Next
        Else
            Call Beep()
        End If
        ZRe.Text = ""
        ZIm.Text = ""
        ZRe.Focus()

        ' Refreshing here re-enables OK in a sweep once ChkAllFrqMkrSetting reports every
        ' frequency set. It also reselects row 0 for the next entry.
        RepeatMarkerSetting()

    End Sub

End Class
