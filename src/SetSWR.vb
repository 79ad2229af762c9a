''' <summary>
''' A dialog for picking a constant-SWR circle or constant-Q line value, either by typing or with a
''' vertical scrollbar, which then adds a cursor record to the shared CsrRec array and redraws the
''' main chart. OptMenu.Mode selects between the two cases, and the form reads it on load, on edit
''' and on each click. The scrollbar holds the value times ten, negated, and SWRValue_Leave and
''' VScroll1_ValueChanged keep the text and scrollbar in step. Adding stops once the record index
''' reaches 128.
''' </summary>
Public Class SetSWR
    '定SWR/定Q線上で指定した値のカーソルを作成します。

    Private Sub SetSWR_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Location = New Point(DialogPosition.x, DialogPosition.y)

        Select Case OptMenu.Mode
            Case CsrSWR
                Me.Text = "Constant SWR circle"
                SWRValueTitle.Text = "SWR value"
                SWRValue.Text = "1"
                InitScrollSWR()
            Case CsrQ
                Me.Text = "Constant Q factor line"
                SWRValueTitle.Text = "Q factor"
                SWRValue.Text = "1"
                InitScrollSWR()
        End Select

        Me.AcceptButton = SetButton
        Me.CancelButton = ExitButton

    End Sub

    Private Sub SWRValue_Leave(sender As System.Object, e As System.EventArgs) Handles SWRValue.Leave
        Dim Rot As New Rotation
        Dim U As New UTL1
        Dim Value As Double, DualValue As Double, Flag As Boolean

        Value = U.KMG(SWRValue.Text)

        Select Case OptMenu.Mode
            Case CsrSWR
                ' An SWR below 1 is raised to 1 and a Q below 0 is raised to 0, with a beep.
                If Value < 1 Then
                    Beep()
                    Value = 1
                End If
            Case CsrQ
                If Value < 0 Then
                    Beep()
                    Value = 0
                End If
        End Select

        SWRValue.Text = U.GMK(Value)
        ' Converts to scrollbar units, so 2.5 becomes 25. If CheckCount sets Flag, the text is
        ' rewritten from the adjusted DualValue.
        DualValue = Value * 10
        Rot.CheckCount(DualValue, 1000, 1, Flag)
        If Flag = True Then
            SWRValue.Text = U.GMK(DualValue / 10) '丸めた後の値にする
        End If
        ' The scrollbar runs from -1000 to -1, so larger values sit higher. Setting it fires
        ' ValueChanged, which turns -25 back into 2.5.
        VScroll1.Value = -DualValue

    End Sub

    Private Sub SetButton_Click(sender As System.Object, e As System.EventArgs) Handles SetButton.Click
        Dim Draw As New Draw_Chart
        Dim U As New UTL1
        Dim Csr As CursorStatus
        Dim IPos As Integer, IMax As Integer

        IPos = LastCursor
        IMax = 128
        Dim Value As Double
        Value = U.KMG(SWRValue.Text)

        Select Case OptMenu.Mode
            Case CsrSWR
                If Value < 1 Then
                    Beep()
                    Value = 1
                End If
            Case CsrQ
                If Value < 0 Then
                    Beep()
                    Value = 0
                End If
        End Select

        SWRValue.Text = U.GMK(Value)
        ' A cursor with the same mode and value is not added twice. The click only beeps instead.
        If Not ChkDrawnCursor(U.KMG(SWRValue.Text)) Then
            ' A slot at LastCursor that is already in use (Operation > 0) pushes the new record
            ' into the next slot. An empty slot is filled in place.
            If CsrRec(IPos).Operation > 0 Then
                IPos += 1
            End If
            Csr.Operation = OptMenu.Mode
            Csr.MkrNum = 255
            ' Only the real part carries the SWR or Q value.
            Csr.Operand.Re = U.KMG(SWRValue.Text)
            Csr.Operand.Im = 0
            Csr.OperandTxt = ""
            CsrRec(IPos) = Csr
            'After Add
            LastCursor = IPos
            Cursor = Cursors.WaitCursor
            Draw.RedrawMainWindow()
            Cursor = Cursors.Default
            'リミットに達したか調べる
            If IPos = IMax Then
                ' At index 128 the message is shown and the dialog closes, so no more cursors can
                ' be added from it.
                LastCsrMsg()
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If
        Else
            Beep()
        End If

    End Sub

    Private Function ChkDrawnCursor(ByVal Value As Double) As Boolean
        Dim Ctr As Integer, CFlag As Boolean
        Dim LastNum As Integer, iMode As Integer

        LastNum = LastCursor
        iMode = OptMenu.Mode
        Ctr = 0
        CFlag = False
        ' Checks slots 0 through LastCursor and stops at the first match. The loop body runs at
        ' least once, so slot 0 is checked even when LastCursor is 0.
        Do
            If CsrRec(Ctr).Operation = iMode Then
                If CsrRec(Ctr).Operand.Re = Value Then
                    CFlag = True
                End If
            End If
            Ctr += 1
        Loop While CFlag = False And Ctr <= LastNum
        Return CFlag
    End Function

    Private Sub ExitButton_Click(sender As System.Object, e As System.EventArgs) Handles ExitButton.Click
        Me.Close()
        Me.Dispose()
    End Sub
    '最大数に達した時のエラーメッセージ
    Private Function LastCsrMsg() As MsgBoxResult
        Dim StrMsg1 As String = "これ以上カーソルの追加は出来ません"
        Dim StrTitle As String
        Dim Res As MsgBoxResult

        StrTitle = Me.Text
        Res = MsgBox(StrMsg1, MsgBoxStyle.Critical, StrTitle)

        Return Res

    End Function

    Private Sub InitScrollSWR()

        Select Case OptMenu.Mode
            Case CsrSWR
                ' Both modes share one range, shown as 0.1 to 100. The starting value of -10 shows
                ' as 1.
                VScroll1.Maximum = -1
                VScroll1.Minimum = -1000
            Case CsrQ
                VScroll1.Maximum = -1
                VScroll1.Minimum = -1000
        End Select
        VScroll1.Value = -10
        VScroll1.LargeChange = 10
        VScroll1.SmallChange = 1
    End Sub

    Private Sub VScroll1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles VScroll1.ValueChanged
        ' Shows the scrollbar position as a value: -37 displays as 3.7.
        SWRValue.Text = CStr(-VScroll1.Value / 10)
    End Sub


    Private Sub VScroll1_Scroll(sender As System.Object, e As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll

    End Sub
End Class
