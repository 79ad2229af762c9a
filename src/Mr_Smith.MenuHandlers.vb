' Menu and mouse handlers for the main Smith chart form, working on shared module-level state: the
' Mkr marker table, the CsrRec cursor array bounded by LastCursor and MaxCursor, the Enable
' menu-state flags, and the Scrn window geometry. Most actions follow one pattern: check that a
' marker is selected with CheckMarkIndex, compute the dialog position with SetDialogPosition, fill
' a shared parameter record (MkrSetSts, ParamRotate or OptMenu), then open a modal dialog or run a
' worker routine that reads that record. After the dialog or worker returns, the handler updates
' the menu flags, refreshes MainWindow or restarts Timer1. Circle cursors are appended to CsrRec
' by CircleMain and removed by EraseCircleMain, and CircleDrawEnable turns the drawing items off
' once the array is full. Startup in Mr_Smith_Load and shutdown in All_End_Click and
' Mr_Smith_Closing save and restore the window geometry through Mr_Smith_common's parameter load
' and save calls.
Imports System.ComponentModel
Imports Mr_Smith_ver3.Mr_Smith_common

Partial Public Class Mr_Smith
    Inherits System.Windows.Forms.Form

    '-------------------- ダイアログボックス位置設定関数　2013.05.15-------------------
    Private Sub SetDialogPosition()
        ' Anchors the dialog near the bottom-right corner of the form, with a larger inset when
        ' maximized. For example, a normal window at (100, 50) sized 640x468 gives x = 100 + 640 -
        ' 200 = 540 and y = 50 + 468 - 200 = 318. Handlers call this right before showing a
        ' dialog, so it uses the form's current geometry.
        If WindowState = FormWindowState.Maximized Then
            DialogPosition.max = True
            DialogPosition.x = Location.X + Width - 300
            DialogPosition.y = Location.Y + Height - 250
        Else
            DialogPosition.max = False
            DialogPosition.x = Location.X + Width - 200
            DialogPosition.y = Location.Y + Height - 200
        End If
    End Sub

    '-------------------- ファイルメニュー下のメニュー選択関数 ----------------------
    Private Sub All_End_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles All_End.Click
        Dim Mk As New Mr_Smith_common
        Dim RET As Integer

        ' SaveCheck returning False means the user declined to quit, so nothing is saved and the
        ' application keeps running.
        If Not SaveCheck("終了") Then
            Exit Sub
        End If
        Scrn.LocX = Location.X
        Scrn.LocY = Location.Y
        ' A maximized or minimized window has no useful restore size, so the default 640x468 frame
        ' is stored with its chart area (640 - 199 = 441 by 468 - 55 = 413). WindowsStateValue
        ' keeps the maximized state separately so SetScaleparameter can restore it at the next
        ' start.
        If WindowState = FormWindowState.Maximized Then
            WindowsStateValue = True
            Scrn.Width = 640
            Scrn.Height = 468
            Scrn.ChartWidth = Scrn.Width - 199
            Scrn.ChartHeight = Scrn.Height - 55
        ElseIf WindowState = FormWindowState.Minimized Then
            WindowsStateValue = False
            Scrn.Width = 640
            Scrn.Height = 468
            Scrn.ChartWidth = Scrn.Width - 199
            Scrn.ChartHeight = Scrn.Height - 55
        Else
            ' For a normal window the Scrn size already in memory is written unchanged. Only the
            ' location was refreshed above.
            WindowsStateValue = False
        End If

        ' Parameters are written before Dispose, while Location and WindowState can still be read.
        ' The End statement that follows stops the whole process at once.
        RET = Mk.SaveParametar()
        Me.Dispose()
        End
    End Sub

    '-------------------------------------　マーカのセット(Z,Y,S11)------------------------------------
    Private Sub Pset_Z_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pset_Z.Click
        Dim Mk As New Mr_Smith_Marker  'クラスの宣言

        ' Each marker-entry handler returns here when no valid marker slot is available. In that
        ' case the dialog position and MkrSetSts are left untouched.
        If Not Mk.CheckMarkIndex() Then Exit Sub
        SetDialogPosition() 'ダイアログの位置の計算
        ' MkrMod False marks a new marker entry, as opposed to Edit_Marker_Click, which sets it
        ' True. Command selects the input form MarkerSetting uses: resistance/reactance here.
        MkrMod = False
        MkrSetSts.Command = opRX
        MarkerSetting()
    End Sub

    Private Sub Pset_Y_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pset_Y.Click
        Dim Mk As New Mr_Smith_Marker

        If Not Mk.CheckMarkIndex() Then Exit Sub
        SetDialogPosition() 'ダイアログの位置の計算
        MkrMod = False
        ' opGB selects conductance/susceptance input for an admittance marker.
        MkrSetSts.Command = opGB
        MarkerSetting()
    End Sub

    Private Sub Pset_S11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pset_S11.Click
        Dim Mk As New Mr_Smith_Marker

        If Not Mk.CheckMarkIndex() Then Exit Sub
        SetDialogPosition() 'ダイアログの位置の計算
        MkrMod = False
        ' opMagPhase selects magnitude/phase input, which is also used when editing S, G and W
        ' markers.
        MkrSetSts.Command = opMagPhase
        MarkerSetting()
    End Sub

    '-------------------------------------　マーカの消去(Z,Y,S11)------------------------------------
    Private Sub EraseMarker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EraseMarker.Click
        EraceMarkerMain()
    End Sub

    '-------------------------------------　マーカの編集------------------------------------
    Private Sub Edit_Marker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Edit_Marker.Click
        Dim SysP As Integer
        Dim MyMessage As String

        ' The marker type is read from frequency index 0 only. ChangeMkrTp writes the same type to
        ' every index of a marker, so one index stands for all of them.
        SysP = Mkr(0, ActiveMarker).Tp
        SetDialogPosition() 'ダイアログの位置の計算
        ' A warning box is shown before every edit. It does not let the user cancel; the edit
        ' dialog always follows.
        Beep()
        MyMessage = "このメニューはマーカ設定時の入力ミスを修正するための機能です。回転メニューでインピーダンス変換操作を行った後に本メニューでマーカの値を変更しても計算結果には反映されません。" _
            & "また回転メニューで生成されたマーカの値を編集することも可能ですが計算結果の整合性はなくなります。"
        MsgBox(MyMessage, vbExclamation, "Mr.Smith")

        MkrMod = True
        ' Maps the stored marker type to the input mode that created it. If Tp matches none of
        ' these five constants, MkrSetSts.Command keeps whatever value it held before.
        Select Case SysP
            Case mkZ
                MkrSetSts.Command = opRX
            Case mkY
                MkrSetSts.Command = opGB
            Case mkS
                MkrSetSts.Command = opMagPhase
            Case mkG
                MkrSetSts.Command = opMagPhase
            Case mkW
                MkrSetSts.Command = opMagPhase
        End Select
        MarkerSetting()

    End Sub

    Private Sub EraceMarkerMain()
        Dim MarkerObj As New Mr_Smith_Marker

        ' Deletion happens only when the confirmation returns OK. Any other answer leaves the
        ' marker, the chart and MkrSave as they were.
        If EraseMarkMsg() = MsgBoxResult.Ok Then
            SetDialogPosition() 'ダイアログの位置の計算
            MarkerObj.DeleteMarker()
            ' The chart is repainted before the marker list is rebuilt, so both reflect the
            ' deletion. Clearing MkrSave flags the marker data as changed since the last save.
            MainWindow.Refresh()
            RenewalMarkerList()
            MkrSave = False
        End If
    End Sub

    '-------------------------------------　Smithチャート上の回転------------------------------------
    Private Sub Rotate_SX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotate_SX.Click
        Dim SetRotateForm As New SetRotate
        Dim ChkMkIdx As New Mr_Smith_Marker
        Dim Msgtxt As String

        ' Every rotate handler follows the same order: validate the marker, position the dialog,
        ' set ParamRotate.Mode and the title through SetParamRotate, show the dialog modally, then
        ' run RotateReturnProcess. ShowDialog blocks, so the post-processing sees whatever the
        ' dialog left in the shared state.
        If Not ChkMkIdx.CheckMarkIndex() Then Exit Sub
        'マーカパラメータセット、可能な回転モードの設定、コマンド内容の設定
        SetDialogPosition() 'ダイアログの位置の計算
        ParamRotate.Mode = opSerialX
        Msgtxt = "Rotate series X"
        SetParamRotate(Msgtxt)
        SetRotateForm.ShowDialog() 'パラメータセットの実行
        RotateReturnProcess() 'ECL実行後の処理
    End Sub

    Private Sub Rotate_SC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotate_SC.Click
        Dim SetRotateForm As New SetRotate
        Dim ChkMkIdx As New Mr_Smith_Marker
        Dim Msgtxt As String

        If Not ChkMkIdx.CheckMarkIndex() Then Exit Sub
        'マーカパラメータセット、可能な回転モードの設定、コマンド内容の設定
        SetDialogPosition() 'ダイアログの位置の計算
        ' Series C, L and R and the parallel X, C, L and R handlers also set ParamRotate.Title
        ' directly before calling SetParamRotate with the same text. All of these use the
        ' SetRotate dialog.
        ParamRotate.Mode = opSerialC
        Msgtxt = "Rotate series C"
        ParamRotate.Title = Msgtxt
        SetParamRotate(Msgtxt)
        SetRotateForm.ShowDialog() 'パラメータセットの実行
        RotateReturnProcess() 'ECL実行後の処理
    End Sub

    Private Sub Rotate_SL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotate_SL.Click
        Dim SetRotateForm As New SetRotate
        Dim ChkMkIdx As New Mr_Smith_Marker
        Dim Msgtxt As String

        If Not ChkMkIdx.CheckMarkIndex() Then Exit Sub
        'マーカパラメータセット、可能な回転モードの設定、コマンド内容の設定
        SetDialogPosition() 'ダイアログの位置の計算
        ParamRotate.Mode = opSerialL
        Msgtxt = "Rotate series L"
        ParamRotate.Title = Msgtxt
        SetParamRotate(Msgtxt)
        SetRotateForm.ShowDialog() 'パラメータセットの実行
        RotateReturnProcess() 'ECL実行後の処理
    End Sub

    Private Sub Rotate_SR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotate_SR.Click
        Dim SetRotateForm As New SetRotate
        Dim ChkMkIdx As New Mr_Smith_Marker
        Dim Msgtxt As String

        If Not ChkMkIdx.CheckMarkIndex() Then Exit Sub
        'マーカパラメータセット、可能な回転モードの設定、コマンド内容の設定
        SetDialogPosition() 'ダイアログの位置の計算
        ParamRotate.Mode = opSerialR
        Msgtxt = "Rotate series R"
        ParamRotate.Title = Msgtxt
        SetParamRotate(Msgtxt)
        SetRotateForm.ShowDialog() 'パラメータセットの実行
        RotateReturnProcess() 'ECL実行後の処理
    End Sub

    Private Sub Rotate_PX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotate_PX.Click
        Dim SetRotateForm As New SetRotate
        Dim ChkMkIdx As New Mr_Smith_Marker
        Dim Msgtxt As String

        If Not ChkMkIdx.CheckMarkIndex() Then Exit Sub
        'マーカパラメータセット、可能な回転モードの設定、コマンド内容の設定
        SetDialogPosition() 'ダイアログの位置の計算
        ParamRotate.Mode = opPararelX
        Msgtxt = "Rotate Parallel X"
        ParamRotate.Title = Msgtxt
        SetParamRotate(Msgtxt)
        SetRotateForm.ShowDialog() 'パラメータセットの実行
        RotateReturnProcess() 'ECL実行後の処理
    End Sub

    Private Sub Rotate_PC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotate_PC.Click
        Dim SetRotateForm As New SetRotate
        Dim ChkMkIdx As New Mr_Smith_Marker
        Dim Msgtxt As String

        If Not ChkMkIdx.CheckMarkIndex() Then Exit Sub
        'マーカパラメータセット、可能な回転モードの設定、コマンド内容の設定
        SetDialogPosition() 'ダイアログの位置の計算
        ParamRotate.Mode = opPararelC
        Msgtxt = "Rotate Parallel C"
        ParamRotate.Title = Msgtxt
        SetParamRotate(Msgtxt)
        SetRotateForm.ShowDialog() 'パラメータセットの実行
        RotateReturnProcess() 'ECL実行後の処理
    End Sub

    Private Sub Rotate_PL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotate_PL.Click
        Dim SetRotateForm As New SetRotate
        Dim ChkMkIdx As New Mr_Smith_Marker
        Dim Msgtxt As String

        If Not ChkMkIdx.CheckMarkIndex() Then Exit Sub
        'マーカパラメータセット、可能な回転モードの設定、コマンド内容の設定
        SetDialogPosition() 'ダイアログの位置の計算
        ParamRotate.Mode = opPararelL
        Msgtxt = "Rotate Parallel L"
        ParamRotate.Title = Msgtxt
        SetParamRotate(Msgtxt)
        SetRotateForm.ShowDialog() 'パラメータセットの実行
        RotateReturnProcess() 'ECL実行後の処理
    End Sub

    Private Sub Rotate_PR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotate_PR.Click
        Dim SetRotateForm As New SetRotate
        Dim ChkMkIdx As New Mr_Smith_Marker
        Dim Msgtxt As String

        If Not ChkMkIdx.CheckMarkIndex() Then Exit Sub
        'マーカパラメータセット、可能な回転モードの設定、コマンド内容の設定
        SetDialogPosition() 'ダイアログの位置の計算
        ParamRotate.Mode = opPararelR
        Msgtxt = "Rotate parallel R"
        ParamRotate.Title = Msgtxt
        SetParamRotate(Msgtxt)
        SetRotateForm.ShowDialog() 'パラメータセットの実行
        RotateReturnProcess() 'ECL実行後の処理
    End Sub

    Private Sub Rotate_Z_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotate_Z.Click
        ' Parallel Z and series Y use the SetRotate2 dialog instead of SetRotate. Apart from that,
        ' they run the same sequence.
        Dim SetRotateForm As New SetRotate2
        Dim ChkMkIdx As New Mr_Smith_Marker
        Dim Msgtxt As String

        If Not ChkMkIdx.CheckMarkIndex() Then Exit Sub
        'マーカパラメータセット、可能な回転モードの設定、コマンド内容の設定
        SetDialogPosition() 'ダイアログの位置の計算
        ParamRotate.Mode = opPararelZ
        Msgtxt = "Rotate parallel Z"
        SetParamRotate(Msgtxt)
        SetRotateForm.ShowDialog() 'パラメータセットの実行
        RotateReturnProcess() 'ECL実行後の処理
    End Sub

    Private Sub Rotate_Y_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotate_Y.Click
        Dim SetRotateForm As New SetRotate2
        Dim ChkMkIdx As New Mr_Smith_Marker
        Dim Msgtxt As String

        If Not ChkMkIdx.CheckMarkIndex() Then Exit Sub
        'マーカパラメータセット、可能な回転モードの設定、コマンド内容の設定
        SetDialogPosition() 'ダイアログの位置の計算
        ParamRotate.Mode = opSerialY
        Msgtxt = "Rotate series Y"
        SetParamRotate(Msgtxt)
        SetRotateForm.ShowDialog() 'パラメータセットの実行
        RotateReturnProcess() 'ECL実行後の処理
    End Sub

    Private Sub Rotate_Line_M_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotate_Line_M.Click
        ' The three transmission-line handlers open SetRotate3 and pass the same title text. They
        ' differ only in the ParamRotate.Mode value (opConnTL_m, opConnTL_l or opConnTL_d).
        Dim SetRotateForm As New SetRotate3
        Dim ChkMkIdx As New Mr_Smith_Marker
        Dim Msgtxt As String

        If Not ChkMkIdx.CheckMarkIndex() Then Exit Sub
        'マーカパラメータセット、可能な回転モードの設定、コマンド内容の設定
        SetDialogPosition() 'ダイアログの位置の計算
        ParamRotate.Mode = opConnTL_m
        Msgtxt = "Rotate poat extention"
        SetParamRotate(Msgtxt)
        SetRotateForm.ShowDialog() 'パラメータセットの実行
        RotateReturnProcess() 'ECL実行後の処理
    End Sub

    Private Sub Rotate_Line_W_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotate_Line_W.Click
        Dim SetRotateForm As New SetRotate3
        Dim ChkMkIdx As New Mr_Smith_Marker
        Dim Msgtxt As String

        If Not ChkMkIdx.CheckMarkIndex() Then Exit Sub
        'マーカパラメータセット、可能な回転モードの設定、コマンド内容の設定
        SetDialogPosition() 'ダイアログの位置の計算
        ParamRotate.Mode = opConnTL_l
        Msgtxt = "Rotate poat extention"
        SetParamRotate(Msgtxt)
        SetRotateForm.ShowDialog() 'パラメータセットの実行
        RotateReturnProcess() 'ECL実行後の処理
    End Sub

    Private Sub Rotate_Line_P_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotate_Line_P.Click
        Dim SetRotateForm As New SetRotate3
        Dim ChkMkIdx As New Mr_Smith_Marker
        Dim Msgtxt As String

        If Not ChkMkIdx.CheckMarkIndex() Then Exit Sub
        'マーカパラメータセット、可能な回転モードの設定、コマンド内容の設定
        SetDialogPosition() 'ダイアログの位置の計算
        ParamRotate.Mode = opConnTL_d
        Msgtxt = "Rotate poat extention"
        SetParamRotate(Msgtxt)
        SetRotateForm.ShowDialog() 'パラメータセットの実行
        RotateReturnProcess() 'ECL実行後の処理
    End Sub

    ''' <summary>
    ''' Adds one constant-value circle cursor for the active marker to CsrRec. It returns False with
    ''' a beep when the cursor array is already full, and True after the cursor is stored and the
    ''' chart redrawn.
    ''' </summary>
    Private Function CircleMain(ByVal CircleMode As Integer) As Boolean
        Dim Mk As New Mr_Smith_common
        Dim OperandVal As COMPLEX
        Dim CsrParam As CursorStatus
        Dim Smithy As Integer
        Dim Maxy As Integer

        Smithy = LastCursor
        Maxy = MaxCursor
        ' LastCursor is the index of the last used slot. When it has already reached MaxCursor,
        ' there is no room for another entry.
        If (Smithy >= Maxy) Then
            Beep()
            Return False
        End If
        ' A slot whose Operation is not above zero is treated as free and overwritten in place.
        ' For example, with LastCursor = 0 and CsrRec(0).Operation = 0, the new cursor goes into
        ' slot 0 and LastCursor stays 0. If that slot is in use, slot 1 is taken instead.
        If CsrRec(Smithy).Operation > 0 Then
            Smithy = Smithy + 1
            ' Taking the last available slot disables every circle-drawing menu item before the
            ' new entry is even written.
            If Smithy = Maxy Then
                CircleDrawEnable(False)
            End If
        End If
        With CsrParam
            .Operation = CircleMode
            .MkrNum = ActiveMarker
            ' The operand is the active marker's complex value at the active frequency, converted
            ' by GammatoSWR into a single real number. The imaginary part is unused and set to
            ' zero.
            OperandVal.Re = Mkr(Active_frq, .MkrNum).Re
            OperandVal.Im = Mkr(Active_frq, .MkrNum).Im
            .Operand.Re = Mk.GammatoSWR(OperandVal)
            .Operand.Im = 0.0#
            .OperandTxt = ""
        End With
        ' The record is built in a local copy and written into the array in one assignment.
        ' LastCursor is then updated to point at it.
        CsrRec(Smithy) = CsrParam
        LastCursor = Smithy
        MainWindow.Refresh()
        ' The general cursor-erase item is enabled as soon as any cursor exists.
        EraseCarsor.Enabled = True
        Return True
    End Function
    ''' <summary>
    ''' Sets the enable state of every circle-drawing menu item from G. A full cursor array forces G
    ''' to False whatever the caller passed, so callers can pass True without checking capacity.
    ''' </summary>
    Private Sub CircleDrawEnable(ByVal G As Boolean)
        If LastCursor < MaxCursor Then
        Else
            G = False
        End If
        Enable.Circle.ConstB = G
        Enable.Circle.ConstG = G
        Enable.Circle.ConstR = G
        Enable.Circle.ConstX = G
        Enable.Circle.ConstSWR = G
        ' The constant-Q cursor can be offered only while the characteristic impedance Zo is
        ' purely real. With a nonzero imaginary part it stays disabled even when G is True.
        If Mr_Smith_common.Zo.Im = 0.0# Then
            Enable.Chart.Qcursor.Draw = G
        Else
            Enable.Chart.Qcursor.Draw = False
        End If
        Enable.Chart.SWRcursor.Draw = G
        Enable.File.ImportCsr = G
    End Sub
    '-------------------------------------　R円カーソルの設定＆消去　------------------------------------
    Private Sub CircleConstR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CircleConstR.Click
        Const ACTIVECIRCLE As Integer = CsrConstR 'R円カーソルの場合の値
        ' The matching erase item is enabled only when CircleMain actually stored a cursor. A full
        ' array leaves it unchanged.
        If CircleMain(ACTIVECIRCLE) Then
            Enable.Circle.EraseCsr.EraseR = True 'carsorが一つでもあれば消去項目を有効にする
        End If
    End Sub
    '-------------------------------------　G円カーソルの設定＆消去　------------------------------------
    Private Sub CircleConstG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CircleConstG.Click
        Const ACTIVECIRCLE As Integer = CsrConstG 'G円カーソルの場合の値
        If CircleMain(ACTIVECIRCLE) Then
            Enable.Circle.EraseCsr.EraseG = True 'carsorが一つでもあれば消去項目を有効にする
        End If
    End Sub
    '-------------------------------------　X円カーソルの設定＆消去　------------------------------------
    Private Sub CircleConstX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CircleConstX.Click
        Const ACTIVECIRCLE As Integer = CsrConstX 'X円カーソルの場合の値
        If CircleMain(ACTIVECIRCLE) Then
            Enable.Circle.EraseCsr.EraseX = True 'carsorが一つでもあれば消去項目を有効にする
        End If
    End Sub
    '-------------------------------------　B円カーソルの設定＆消去　------------------------------------
    Private Sub CircleConstB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CircleConstB.Click
        Const ACTIVECIRCLE As Integer = CsrConstB 'B円カーソルの場合の値

        If CircleMain(ACTIVECIRCLE) Then
            Enable.Circle.EraseCsr.EraseB = True 'carsorが一つでもあれば消去項目を有効にする
        End If
    End Sub
    '-------------------------------------　SWR円カーソルの設定＆消去　------------------------------------
    Private Sub CircleConstSWR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CircleConstSWR.Click
        Const ACTIVECIRCLE As Integer = CsrSWR 'SWR円カーソルの場合の値

        If CircleMain(ACTIVECIRCLE) Then
            Enable.Circle.EraseCsr.EraseSWR = True 'carsorが一つでもあれば消去項目を有効にする
        End If
    End Sub

    ''' <summary>
    ''' Removes the first CsrRec entry that belongs to marker Mk and has operation Op, and returns
    ''' whether one was found. Entries past the match are shifted down one slot, so cursor order is
    ''' kept.
    ''' </summary>
    Private Function EraseCircleMain(ByVal Mk As Integer, ByVal Op As Integer) As Boolean
        Dim J As Integer
        Dim i As Integer
        Dim Flag As Boolean

        J = 0
        Flag = False
        Do
            If CsrRec(J).MkrNum = Mk AndAlso CsrRec(J).Operation = Op Then
                ' The last remaining entry is not removed from the array. It is marked with opNew
                ' so slot 0 can be reused, and the general erase item is switched off.
                If LastCursor = 0 Then
                    CsrRec(J).Operation = opNew
                    EraseCarsor.Enabled = False
                Else
                    ' Compacts the array. For example, with LastCursor = 2 and a match at J = 1,
                    ' slot 2 is copied into slot 1 and LastCursor becomes 1. The old slot 2 is
                    ' left as it was but lies past LastCursor.
                    For i = J + 1 To LastCursor
                        CsrRec(i - 1) = CsrRec(i)
                    Next
                    LastCursor = LastCursor - 1
                End If
                Flag = True
                ' Freeing a slot can make room again, so drawing items are re-enabled.
                ' CircleDrawEnable still disables them if the array is full.
                CircleDrawEnable(True)
                MainWindow.Refresh()
            End If
            J = J + 1
        Loop Until Flag Or J > LastCursor
        Return Flag
    End Function

    ''' <summary>
    ''' Returns True if any slot from 0 through LastCursor still holds operation OP. The erase
    ''' handlers use it to decide whether their menu item stays enabled after a removal.
    ''' </summary>
    Private Function CircleEraseEnableCheck(ByVal OP As Integer) As Boolean
        Dim Idx As Integer

        Idx = 0
        CircleEraseEnableCheck = False
        Do
            If CsrRec(Idx).Operation = OP Then
                CircleEraseEnableCheck = True
            End If
            Idx = Idx + 1
        Loop Until CircleEraseEnableCheck Or Idx > LastCursor
    End Function

    ''' <summary>
    ''' Beeps and shows an error box titled with the form's caption. The box has only an OK button,
    ''' and the erase handlers discard its result.
    ''' </summary>
    Private Function NotFindCsrMsg() As MsgBoxResult
        Dim MyMessage As String
        Dim ButtonName As MsgBoxStyle
        Dim H As String
        Beep()
        MyMessage = "指定されたカーソルがありません"
        ButtonName = MsgBoxStyle.Critical
        H = Me.Text
        NotFindCsrMsg = MsgBox(MyMessage, ButtonName, H)
    End Function

    Private Sub EraseCircleR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EraseCircleR.Click
        Const Circle As Integer = CsrConstR

        ' Only cursors attached to the currently active marker can be erased. When none of this
        ' kind exists for it, the user gets the not-found message.
        If Not EraseCircleMain(ActiveMarker, Circle) Then
            Call NotFindCsrMsg()
        End If
        ' The erase item is recomputed over all markers, not just the active one, so it stays
        ' enabled while any cursor of this kind remains.
        Enable.Circle.EraseCsr.EraseR = CircleEraseEnableCheck(Circle)
    End Sub
    Private Sub EraseCircleG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EraseCircleG.Click
        Const Circle As Integer = CsrConstG

        If Not EraseCircleMain(ActiveMarker, Circle) Then
            Call NotFindCsrMsg()
        End If
        Enable.Circle.EraseCsr.EraseG = CircleEraseEnableCheck(Circle)
    End Sub
    Private Sub EraseCircleX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EraseCircleX.Click
        Const Circle As Integer = CsrConstX

        If Not EraseCircleMain(ActiveMarker, Circle) Then
            Call NotFindCsrMsg()
        End If
        Enable.Circle.EraseCsr.EraseX = CircleEraseEnableCheck(Circle)
    End Sub
    Private Sub EraseCircleB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EraseCircleB.Click
        Const Circle As Integer = CsrConstB

        If Not EraseCircleMain(ActiveMarker, Circle) Then
            Call NotFindCsrMsg()
        End If
        Enable.Circle.EraseCsr.EraseB = CircleEraseEnableCheck(Circle)
    End Sub

    Private Sub EraseCircleSWR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EraseCircleSWR.Click
        Const Circle As Integer = CsrSWR

        If Not EraseCircleMain(ActiveMarker, Circle) Then
            Call NotFindCsrMsg()
        End If
        Enable.Circle.EraseCsr.EraseSWR = CircleEraseEnableCheck(Circle)
    End Sub

    '-------------------------------------　チャートの切り替え　------------------------------------
    Private Sub Z_chart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Z_chart.Click
        Dim Chart As New Draw_Chart

        ' Exactly one of the three chart-type flags is left True. The Draw_Chart call for that
        ' type runs before DrawChart repaints.
        Enable.Chart.Zchart = True
        Enable.Chart.Ychart = False
        Enable.Chart.Ichart = False
        Chart.DrawChartZ()
        DrawChart()
    End Sub

    Private Sub Y_chart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Y_chart.Click
        Dim Chart As New Draw_Chart

        Enable.Chart.Zchart = False
        Enable.Chart.Ychart = True
        Enable.Chart.Ichart = False
        Chart.DrawChartY()
        DrawChart()
    End Sub

    Private Sub I_chart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles I_chart.Click
        Dim Chart As New Draw_Chart

        Enable.Chart.Zchart = False
        Enable.Chart.Ychart = False
        Enable.Chart.Ichart = True
        Chart.DrawChartI()
        DrawChart()
    End Sub

    '-------------------------------------　SWR円カーソルの設定　half Z　------------------------------------
    Private Sub DrawSWRCircle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DrawSWRCircle.Click
        Dim SetSWR As New SetSWR
        Dim MaxC As Integer
        Dim Idx As Integer

        ' Idx records LastCursor before the dialog so the handler can tell afterwards whether the
        ' SetSWR dialog added a cursor.
        MaxC = MaxCursor
        Idx = LastCursor

        If LastCursor >= MaxC Then
            Beep()
        Else
            SetDialogPosition() 'ダイアログの位置の計算
            ' OptMenu.Mode tells the shared SetSWR dialog which cursor kind to create. The same
            ' dialog is used for Q cursors with CsrQ.
            OptMenu.Mode = CStr(CsrSWR)
            SetSWR.ShowDialog()
            ' A larger LastCursor means a cursor was appended. Reaching MaxC then disables further
            ' circle drawing.
            If Idx < LastCursor Then
                Enable.Chart.SWRcursor.Ers = True 'カーソル消去ボタンを有効にする
                If LastCursor = MaxC Then
                    Call CircleDrawEnable(False)
                End If
            ElseIf Idx = 0 Then
                If CsrRec(Idx).Operation = CsrSWR Then
                    Enable.Chart.SWRcursor.Ers = True 'カーソル消去ボタンを有効にする
                End If
            End If
        End If
        ' Timer1 is switched back on after the dialog, including on the full-array path where no
        ' dialog was shown.
        Timer1.Enabled = True
    End Sub

    '-------------------------------------　SWR円カーソルの消去　half Z　------------------------------------
    Private Sub EraseSWRCircle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EraseSWRCircle.Click
        Dim EraseSWR As New EraseSWR
        Dim MaxC As Integer 'カーソルの最大数

        ' The enable state is based on the count left after the dialog's erases.
        MaxC = MaxCursor
        SetDialogPosition() 'ダイアログの位置の計算
        OptMenu.Mode = CStr(CsrSWR)
        ' The same EraseSWR dialog handles SWR, Q and import cursors, selected by OptMenu.Mode.
        EraseSWR.ShowDialog()
        If LastCursor >= MaxC Then
            Call CircleDrawEnable(False)
        Else
            Call CircleDrawEnable(True)
        End If
        ' When the dialog leaves OptMenu.Mode equal to 0, the SWR-cursor erase item is switched
        ' off.
        If OptMenu.Mode = 0 Then Enable.Chart.SWRcursor.Ers = False
        Timer1.Enabled = True
    End Sub

    '-------------------------------------　カーソル（等Q円）の描画　-------------------------------------
    Private Sub DrawQcursor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DrawQcursor.Click
        Dim SetSWR As New SetSWR
        Dim Tmp As Integer 'カーサの数
        Dim MaxC As Integer 'カーソルの最大数

        MaxC = MaxCursor
        Tmp = LastCursor
        ' Same flow as DrawSWRCircle_Click, with CsrQ as the cursor kind and the Q-cursor erase
        ' flag as the item that gets enabled.
        If LastCursor >= MaxC Then
            Beep()
        Else
            SetDialogPosition() 'ダイアログの位置の計算
            OptMenu.Mode = CStr(CsrQ)
            SetSWR.ShowDialog()
            If Tmp < LastCursor Then
                Enable.Chart.Qcursor.Ers = True 'カーソルの消去ボタンを有効にする
                If LastCursor = MaxC Then
                    Call CircleDrawEnable(False)
                End If
            ElseIf Tmp = 0 Then
                If CsrRec(Tmp).Operation = CsrQ Then
                    Enable.Chart.Qcursor.Ers = True 'カーソルの消去ボタンを有効にする
                End If
            End If
        End If
        Timer1.Enabled = True
    End Sub

    '-------------------------------------　カーソル（等Q円）の消去　------------------------------------
    Private Sub EraseQcursor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EraseQcursor.Click
        Dim EraseSWR As New EraseSWR
        Dim MaxC As Integer 'カーソルの最大数

        MaxC = MaxCursor
        SetDialogPosition() 'ダイアログの位置の計算
        OptMenu.Mode = CStr(CsrQ)
        EraseSWR.ShowDialog()
        If LastCursor >= MaxC Then
            Call CircleDrawEnable(False)
        Else
            Call CircleDrawEnable(True)
        End If
        ' When OptMenu.Mode is 0 after the dialog, the Q-cursor erase item is turned off.
        If OptMenu.Mode = 0 Then Enable.Chart.Qcursor.Ers = False
        Timer1.Enabled = True
    End Sub

    '-------------------------------------　importカーソルの消去　------------------------------------
    Private Sub EraseImportCsr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EraseImportCsr.Click
        Dim EraseSWR As New EraseSWR
        Dim MaxC As Integer 'カーソルの最大数

        MaxC = MaxCursor
        SetDialogPosition() 'ダイアログの位置の計算
        OptMenu.Mode = CStr(CsrIpt)
        EraseSWR.ShowDialog()
        If LastCursor >= MaxC Then
            Call CircleDrawEnable(False)
        Else
            Call CircleDrawEnable(True)
        End If
        ' When OptMenu.Mode is 0 after the dialog, the imported-cursor erase item is disabled.
        If OptMenu.Mode = 0 Then Enable.Chart.ImpCursorErase = False
        Timer1.Enabled = True
    End Sub
    '-------------------------------------　プリントの実行　------------------------------------
    Private Sub HardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HardCopy.Click
        ' The document is attached before the dialog opens so the printer choice applies to it.
        ' Printing happens only when the dialog returns OK.
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    '------------------------------------　ヘルプメニューの実行　------------------------------------------
    Private Sub Help_Mr_Smith_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Help_Mr_Smith.Click
        Dim P As String
        P = "Mr_Smith_33_help.chm"
        ' The help file is given by name only, with no directory, so Help.ShowHelp resolves it as
        ' a relative path.
        Help.ShowHelp(Me, P)
    End Sub
    Private Sub Info_Ver_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Info_Ver.Click
        Dim InfoVirsion As New Form_InfoVirsion 'フォームの宣言

        ' A new modeless instance is opened on every click, so several copies can be open at once.
        InfoVirsion.Show()
    End Sub

    ''' <summary>
    ''' Applies a marker type and a normalization flag to every frequency index 0 through Sys.Point
    ''' - 1 of the active marker. opNop as NewTp leaves the type alone and changes only Norm. With
    ''' Sys.Point at 0, nothing is changed.
    ''' </summary>
    Private Sub ChangeMkrTp(ByVal NewTp As Integer, ByVal NewNorm As Boolean)
        Dim i As Integer
        Dim SEL As Integer

        SEL = ActiveMarker
        For i = 0 To Sys.Point - 1
            If NewTp <> opNop Then
                Mkr(i, SEL).Tp = NewTp
            End If
            Mkr(i, SEL).Norm = NewNorm
        Next
    End Sub

    Private Sub SelectZmarker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectZmarker.Click
        ChangeMkrTp(mkZ, SelectNormarize.Checked)
        RenewalMarkerList()
    End Sub

    Private Sub SelectYmarker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectYmarker.Click
        ChangeMkrTp(mkY, SelectNormarize.Checked)
        RenewalMarkerList()
    End Sub

    Private Sub SelectGmarker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectGmarker.Click
        ' The Re/Im menu check chooses between the two types offered by the G menu item: mkG when
        ' it is checked, mkS otherwise.
        Select Case SelectReIm.Checked
            Case True
                ChangeMkrTp(mkG, SelectNormarize.Checked)
            Case Else
                ChangeMkrTp(mkS, SelectNormarize.Checked)
        End Select
        RenewalMarkerList()
    End Sub
    Private Sub SelectSmarker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectSmarker.Click
        ChangeMkrTp(mkW, SelectNormarize.Checked)
        RenewalMarkerList()
    End Sub

    Private Sub SelectNormarize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectNormarize.Click
        ' Passing opNop updates only the normalization flag. Every marker type stays as it was.
        ChangeMkrTp(opNop, SelectNormarize.Checked) 'マーカタイプは変更せず正規化ステータスのみ変更
        RenewalMarkerList()
    End Sub

    Private Sub SelectReIm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectReIm.Click
        'マーカタイプGの場合以外は処理は行わない
        If SelectGmarker.Checked = False Then Exit Sub
        ' Re-applies the type under the current Re/Im choice so that toggling it switches an
        ' active G selection between mkG and mkS.
        Select Case SelectReIm.Checked
            Case True
                ChangeMkrTp(mkG, SelectNormarize.Checked)
            Case Else
                ChangeMkrTp(mkS, SelectNormarize.Checked)
        End Select
        RenewalMarkerList()
    End Sub
    Private Sub MainWindow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainWindow.MouseDown
        Dim Xp As Integer
        Dim Yp As Integer

        Xp = e.X
        Yp = e.Y
        '左クリック時の処理
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        'カーサ近傍にマウスを設置して左クリックでアクティブカーソルを変更 　add ver3.01 　Feb.11'14
        Call ReadOutMarker(Xp, Yp)
        'スミスチャートデータを変更すると同時にダイアログパネルを移動　add　ver3.02　Feb.14'14
        SetDialogPosition()
        'スミスチャートデータを変更すると同時に、ファイルデータの{Save}ボタンを活性化 add　ver3.02  Feb.16'14
        Call ReadOutMkrSave(Xp, Yp)
    End Sub

    Private Sub MainWindow_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainWindow.MouseMove
        Dim Xp As Integer
        Dim Yp As Integer

        Xp = e.X
        Yp = e.Y
        ' Unlike MouseDown, moves call ReadOutMarker for any button state. They do not reposition
        ' dialogs or touch the save state.
        Call ReadOutMarker(Xp, Yp)
    End Sub

    '----------------------------　Form Loding時の実行-----------------------------------------------
    Private Sub Mr_Smith_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Sc As New Opening
        Dim ConditionForm As New SetCondition
        Dim SmcCommon As New Mr_Smith_common

        ' The form stays hidden and Scrn.Init stays False while settings are loaded and the
        ' startup dialogs run. Both are switched back only at the end of Load.
        MaskRedraw = True
        Me.Visible = False
        Scrn.Init = False
        'システムに固有の設定
        Sys.Title = My.Application.Info.ProductName
        Sys.Version = My.Application.Info.Version.ToString
        Sys.Time_stamp = "Nov.18.2018"
        'フラグの初期設定
        MkrSave = True
        '設定の読み込み
        SmcCommon.SetGeneralParametars()
        ' The dialog position is computed from the form's design-time geometry, before the saved
        ' window parameters are loaded.
        SetDialogPosition()
        ' If the saved parameters cannot be loaded, defaults are applied instead.
        If Not SmcCommon.LoadParametar() Then
            SmcCommon.SetDefaultParametars()
        End If
        ' A zero width or height is replaced with the default 640x468 frame and the matching chart
        ' size (441 wide, 413 high). Each dimension is checked separately.
        If Scrn.Width = 0 Then
            Scrn.Width = 640
            Scrn.ChartWidth = Scrn.Width - 199
        End If
        If Scrn.Height = 0 Then
            Scrn.Height = 468
            Scrn.ChartHeight = Scrn.Height - 55
        End If
        SetScaleparameter()
        '表示動作
        Opening_Window_Ending_Flag = False
        ' The opening window is shown modally. The condition dialog runs only after
        ' Opening_Window_Ending_Flag becomes True.
        Sc.ShowDialog()
        Do While Opening_Window_Ending_Flag = False
        Loop
        ConditionForm.ShowDialog()
        ' The circle table and main-menu enable flags are initialized only after SetCondition has
        ' closed.
        SmcCommon.CircleTableInitialise()
        SmcCommon.InitMainMenuEnable()

        Me.Text = Sys.Title & " [新規]"
        Markers.Visible = False
        MarkerType.Visible = False
        Scrn.Init = True
        ' SmithChart is pointed at the MainWindow control just before the form becomes visible.
        SmithChart = MainWindow 'チャートコントロールの関連付け  change　ver3.23
        Me.Visible = True
        Timer1.Enabled = True
    End Sub

    '*************************************　ウィンドウスケールの初期設定　********************************
    Private Sub SetScaleparameter()
        Dim Pt As Point

        ' The point is built from the stored location before anything moves the form.
        Pt = New Point(Scrn.LocX, Scrn.LocY)
        ' MaskRedraw is held True while the form is resized and cleared only after SetScaleValue
        ' finishes.
        MaskRedraw = True
        If Not WindowsStateValue Then  '.configで設定されたWindowのステート
            WindowState = FormWindowState.Normal
        Else
            WindowState = FormWindowState.Maximized
        End If
        ' A negative stored X means no saved position, so Windows centers the form. Otherwise the
        ' saved point is used with a manual start position.
        If Scrn.LocX < 0 Then '初期設定時のWindowの表示位置とサイズ設定
            StartPosition = FormStartPosition.CenterScreen
        Else
            StartPosition = FormStartPosition.Manual
            Location = Pt
        End If
        ' The actual location is read back into Scrn, so a centered or adjusted position becomes
        ' the value saved at exit.
        Scrn.LocX = Location.X
        Scrn.LocY = Location.Y
        Width = Scrn.Width
        Height = Scrn.Height
        ' The chart control takes its own stored size, separate from the frame. For example, the
        ' default 640x468 frame gets a 441x413 chart.
        MainWindow.Width = Scrn.ChartWidth
        MainWindow.Height = Scrn.ChartHeight
        SetScaleValue() 'ウィンドウのスケール設定
        MaskRedraw = False
    End Sub

    '-------------------------------------　描画終了時の実行に設定終了処理　-----------------------------------
    Private Sub Mr_Smith_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Mk As New Mr_Smith_common
        Dim RET As Integer

        ' Same save path as All_End_Click. When the user confirms, End stops the process here and
        ' the later Cancel assignment is never reached.
        If SaveCheck("終了") Then
            Scrn.LocX = Location.X
            Scrn.LocY = Location.Y
            If WindowState = FormWindowState.Maximized Then
                WindowsStateValue = True
                Scrn.Width = 640
                Scrn.Height = 468
                Scrn.ChartWidth = Scrn.Width - 199
                Scrn.ChartHeight = Scrn.Height - 55
            ElseIf WindowState = FormWindowState.Minimized Then
                WindowsStateValue = False
                Scrn.Width = 640
                Scrn.Height = 468
                Scrn.ChartWidth = Scrn.Width - 199
                Scrn.ChartHeight = Scrn.Height - 55
            Else
                WindowsStateValue = False
            End If

            RET = Mk.SaveParametar()
            Me.Dispose()
            End
        End If
        ' Reached only when SaveCheck returns False. Setting Cancel keeps the form open.
        e.Cancel = True
    End Sub
End Class
