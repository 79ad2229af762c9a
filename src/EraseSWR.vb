' Shows a dialog that lists the cursor records of the current mode, taken from OptMenu.Mode and
' the shared CsrRec array, and erases the ones the user selects. On load it arranges the label and
' list box for the mode and fills the list through ListupCursorItem. That function also stores in
' ListUpIndex the CsrRec slot behind each row. Erasing marks the chosen records as holes, closes
' each hole by shifting the later records down, redraws the main window and refills the list. When
' no matching record is left, a message is shown and the dialog closes.
Option Strict Off
Option Explicit On

Public Class EraseSWR
    ''' <summary>
    ''' ListUpIndex maps list row k to its CsrRec slot. ListUpIndexNum holds the last valid row, or
    ''' -1 when the list is empty.
    ''' </summary>
    Dim ListUpIndex(128) As Integer
    Dim ListUpIndexNum As Integer

    ' 消去目盛りの選択終了
    Private Sub SWRCircleList_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        EraseButton.Enabled = True
    End Sub

    ' 初期展開処理
    Private Sub EraseSWR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Mode As Integer
        Dim p As Drawing.Point
        Dim Tmp As Integer

        ' Mode is the Operation value whose records are listed, and EraseButton_Click reads it
        ' again.
        Mode = OptMenu.Mode
        Me.Location = New Drawing.Point(DialogPosition.x, DialogPosition.y)
        '
        ' ListBoxより、目盛りを消すターゲットの選定
        '
        Me.AcceptButton = EraseButton
        Me.CancelButton = ExitButton

        ' [Erase] Buttonをdisableにしておく
        EraseButton.Enabled = False
        '
        Select Case Mode
            Case CsrSWR  ' SWRカーソル
                Me.Text = "Erase SWR cursor"
                p.X = 24
                p.Y = 10
                Label1.Location = p
                Label1.Width = 95
                Label1.Height = 64

                p.X = 127
                p.Y = 10
                SWRCircleList.Location = p
                SWRCircleList.Width = 73
                SWRCircleList.Height = 64
            Case CsrQ  ' Qカーソル
                Me.Text = "Erase Q cursor"
                p.X = 24
                p.Y = 10
                Label1.Location = p
                Label1.Width = 95
                Label1.Height = 64

                p.X = 127
                p.Y = 10
                SWRCircleList.Location = p
                SWRCircleList.Width = 73
                SWRCircleList.Height = 64
            Case CsrIpt ' ユーザデファインド
                Me.Text = "Erase user defined cursor"
                p.X = 16
                p.Y = 0
                Label1.Location = p
                Label1.Width = 184
                Label1.Height = 22

                p.X = 10
                p.Y = 20
                SWRCircleList.Location = p
                SWRCircleList.Width = 237
                SWRCircleList.Height = 68
        End Select

        Tmp = ListupCursorItem(Mode)
        If Tmp = False Then
            ' 消去目盛りがなかった場合
            Call NoItemMsg()

            ' Closing inside Load ends the dialog before it is shown. It is not disposed here,
            ' because ShowDialog still uses it when Load returns.
            Me.Close()
            Exit Sub
        End If

    End Sub

    ' SWR目盛りの設定一覧をListBoxに設定する
    Private Function ListupCursorItem(ByVal Op As Integer) As Boolean
        Dim CsrKeep As CursorStatus
        Dim csrord As Integer, i As Integer
        ' The result becomes True as soon as one record matches and stays True.
        ListupCursorItem = False       ' SWR目盛りは1つもなかった
        csrord = 0
        SWRCircleList.Items.Clear() ' クリア(ListBoxの全てアイテム削除）
        For i = 0 To LastCursor
            CsrKeep = CsrRec(i)
            If CsrKeep.Operation = Op Then
                ' A record is listed only if its Operation equals Op and its MkrNum is 255.
                If CsrKeep.MkrNum = 255 Then    ' &HFF 以外はマーカー属性
                    Select Case Op
                        Case CsrIpt ' ユーザーデファインド
                            SWRCircleList.Items.Add(CsrKeep.OperandTxt)
                        Case Else
                            ' Str adds a leading sign space. The list keeps this order, so the
                            ' k-th item is the record in ListUpIndex(k).
                            SWRCircleList.Items.Add(Str(CsrKeep.Operand.Re))
                    End Select
                    ' For example, if records 2 and 5 match, ListUpIndex(0)=2, ListUpIndex(1)=5
                    ' and ListUpIndexNum ends as 1.
                    ListUpIndex(csrord) = i
                    ListupCursorItem = True
                    csrord = csrord + 1
                End If
            End If
        Next i
        ' With no matches this gives -1, so the erase loop runs zero times.
        ListUpIndexNum = csrord - 1
    End Function

    ' 消去目盛りがないメッセージボックス（強制終了）
    Private Function NoItemMsg() As MsgBoxResult
        Beep()
        NoItemMsg = MsgBox("消去できる目盛りがありません", MsgBoxStyle.Exclamation, Me.Text)
    End Function

    ' 指定されたSWR目盛りの消去処理
    Private Sub EraseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EraseButton.Click
        Dim myDraw As New Draw_Chart
        Dim Mode, CsrIndex, k, i, Tmp As Integer

        Mode = OptMenu.Mode
        '
        ' 選択されたカーソルを削除する
        '
        For k = 0 To ListUpIndexNum
            ' Every selected row is marked before any compaction, so the ListUpIndex slots still
            ' point at the right records.
            If SWRCircleList.GetSelected(k) = True Then
                CsrIndex = ListUpIndex(k)
                ' Operation opNew marks the record as a hole for the compaction loop below.
                CsrRec(CsrIndex).Operation = opNew
                CsrRec(CsrIndex).Operand.Re = 0.0
                CsrRec(CsrIndex).MkrNum = 0
            End If
        Next
        '
        ' 消去したカーソルにより出来た穴を埋める。
        ' 穴は"Operation = 0" として生成している。
        '
        CsrIndex = 0
        ' Example: LastCursor is 3 and slot 1 is a hole. Records 2 and 3 move to slots 1 and 2,
        ' LastCursor becomes 2, and the scan stays at slot 1.
        Do
            ' 穴を探す。穴の開始地点でループを抜ける。
            If CsrRec(CsrIndex).Operation <> opNew Then
                ' 穴がない場合（穴は必ず現在の LastCsrot以下）
                If LastCursor <= CsrIndex Then
                    Exit Do
                Else
                    CsrIndex = CsrIndex + 1
                End If
            Else
                ' 穴があった場合（穴の末端を探す。次のレコードから穴が埋められる）
                ' A hole in the last slot is dropped from the count, except in slot 0, where
                ' Operation 0 already means no cursor.
                If LastCursor <= CsrIndex Then
                    If CsrIndex > 0 Then LastCursor = LastCursor - 1
                    Exit Do
                End If
                For i = CsrIndex + 1 To LastCursor
                    ' The old last slot is left beyond the new LastCursor range.
                    CsrRec(i - 1) = CsrRec(i)
                Next i
                ' CsrIndex is not advanced after a shift, so the record that moved into the hole
                ' is tested next and runs of holes are all closed.
                LastCursor = LastCursor - 1
            End If
            ' Do文
            ' 大容量データのため、時間かかる。このため…
        Loop

        ' The wait cursor is shown only while the redraw runs.
        Me.Cursor = Cursors.WaitCursor      ' 砂時計カーソル表示
        ' ==================================================
        myDraw.RedrawMainWindow()  ' 目盛を描き直す（時間が掛かる処理）
        ' ==================================================
        Me.Cursor = Cursors.Default

        '
        '  残りのSWRカーソルをリストボックスにListupし、
        '  カーソルがない場合終了
        '
        Tmp = ListupCursorItem(Mode)
        If Tmp = False Then
            ' 目盛りがなかった場合
            Call NoItemMsg()
            ' Mode is reset to 0 because no cursor of this kind remains.
            OptMenu.Mode = 0
            Me.Close()
            Me.Dispose()  ' このFormをマーク削除
            Exit Sub
        End If

    End Sub
    '
    '  Exit [ Exit ] Button処理
    '
    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        ' The form is closed and disposed, so it is not reused.
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub SWRCircleList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SWRCircleList.SelectedIndexChanged
        ' Any change of selection enables Erase. It starts disabled after load.
        EraseButton.Enabled = True
    End Sub


End Class
