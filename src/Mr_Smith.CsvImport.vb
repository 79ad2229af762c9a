' Imports marker sets and user-defined cursor shapes from comma-separated files, and handles the
' form's keyboard shortcuts and several menu items. Marker import clears the marker and circle
' tables and lets the user pick a file. It stores the path in JobName, and LoadMkrCsv reads that
' file through file number 1 into Mkr, frequency and Sys before the chart is rebuilt. Cursor
' import claims a CsrRec slot and CsrTable row, reads its file through JobName the same way, gives
' the slot back if reading fails, and restores JobName. The key handlers share MenuKey and ALTkey,
' so a key release acts on what the press recorded.
Imports Mr_Smith_ver3.Mr_Smith_common

Partial Public Class Mr_Smith
    Inherits System.Windows.Forms.Form

    '******************   Marker設定 *********************
    Private Sub LoadMkrCsvMain(ByVal tp As Integer)
        Dim MkrV As New Mr_Smith_Marker
        Dim cmn As New Mr_Smith_common
        Dim CurPath As String
        ' JobName is also the path LoadMkrCsv opens, so the old value is kept to restore it.
        Dim OldJobName As String = JobName

        ' The working directory is saved here and restored at the end whatever the outcome, since
        ' the file dialog can change it.
        CurPath = CurDir()
        ' Everything below runs only when SaveCheck returns True after showing a warning that the
        ' import discards earlier calculations.
        If SaveCheck("マーカデータのインポート", "マーカデータのインポートは周波数ポイントの変更を伴うため、これまでの計算を破棄します") Then
            MaskRedraw = True
            ' The marker and circle tables are cleared and Scrn.Init is switched off before the
            ' dialog opens, so this happens even when the dialog is then cancelled.
            MkrV.ClearMarkerTable()
            Scrn.Init = False   '20191008　バグ回避
            cmn.CircleTableInitialise()
            OpenFileDialog1.Title = "マーカデータのインポート"
            OpenFileDialog1.AddExtension = True
            OpenFileDialog1.DefaultExt = "csv"
            OpenFileDialog1.Filter = "カンマ区切りテキストファイル|*.csv;*.txt|全てのファイル(*.*)|*.*"
            OpenFileDialog1.CheckFileExists = True
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                JobName = OpenFileDialog1.FileName()
                If LoadMkrCsv(tp) Then
                    ' On success, Scrn.Init is False while the title, menus and marker list are
                    ' rebuilt. It is set True again and MaskRedraw is lowered just before
                    ' InitChart draws the chart.
                    Scrn.Init = False               '20190602
                    Me.Text = Sys.Title & " [" & JobName & "]"
                    Me.Markers.Visible = True
                    Me.MarkerType.Visible = True
                    EnableMainMenu()
                    RenewalMarkerList()
                    Scrn.Init = True                '20190602　元旦！
                    MaskRedraw = False
                    InitChart()
                Else
                    ' A file that fails to import does not become the job's file.
                    JobName = OldJobName
                End If
            End If
        End If
        ChDir(CurPath)
    End Sub

    ''' <summary>
    ''' File layout: point count, then the real and imaginary parts of Zo, then one row per point of
    ''' frequency and two values. More or fewer rows than the point count abort the import, and so
    ''' does a field that cannot be read as a number.
    ''' </summary>
    Private Function LoadMkrCsv(ByVal tp As Integer) As Boolean
        Dim frqCsv As Double
        Dim ReCsv As Double
        Dim ImCsv As Double
        Dim Re As Double
        Dim Im As Double
        Dim cmn As New Mr_Smith_common
        Dim val As New UTL1
        Dim i As Short
        Dim pntCsv As Short
        Dim pntMax As Short

        pntMax = MaxPoint
        ' Errors from FileOpen or Input jump to LoadError. A failed count or Zo check ends there
        ' too, because execution falls out of the If blocks straight onto that label.
        On Error GoTo LoadError
        ' File number 1 is fixed, so every exit path below closes it before another reader can
        ' open that number.
        FileOpen(1, JobName, OpenMode.Input, OpenAccess.Read)
        Input(1, pntCsv)
        ' Only the count and the real part of Zo go through ValChk. The imaginary part of Zo is
        ' taken as read.
        If val.ValChk(pntCsv, 1, pntMax + 1) Then                       '測定ポイント数
            Input(1, ReCsv)
            If val.ValChk(ReCsv, 0) Then
                Input(1, ImCsv)

                ' From here on, shared state is overwritten before any row is read. This covers
                ' Sys.Point, the sweep flag and Zo, and the frequency, Mkr, BUMkr and Rotation.Tmp
                ' arrays, all redimensioned to the declared count. A count of 1 turns frequency
                ' sweep off.
                Sys.Point = pntCsv
                If pntCsv > 1 Then
                    Sys.FrqSweep = True
                Else
                    Sys.FrqSweep = False
                End If
                Mr_Smith_common.Zo.Re = ReCsv
                Mr_Smith_common.Zo.Im = ImCsv
                ReDim Mr_Smith_common.frequency(pntCsv - 1)
                ' Mkr gets 33 columns per point (0 to 2 * 16), but this import fills only column 0
                ' of each row.
                ReDim Mkr(pntCsv - 1, 2 * 16)
                ReDim BUMkr(pntCsv - 1)
                ReDim Rotation.Tmp(pntCsv - 1)

                i = 0
                ' Each pass reads three fields: a frequency, then two values whose meaning tp
                ' selects. A row beyond the declared count aborts before it is read.
                Do While (EOF(1) = False)
                    If i >= pntCsv Then
                        GoTo LoadError
                    End If
                    Input(1, frqCsv)
                    If val.ValChk(frqCsv, 0) Then
                        Input(1, ReCsv)
                        Input(1, ImCsv)
                        Select Case tp
                            Case LoadCsv.FrqSweepcsvMag '大きさ・位相角
                                cmn.XY(ReCsv, ImCsv, Re, Im)
                            Case LoadCsv.FrqSweepcsvReIm '実部・虚部
                                Re = ReCsv
                                Im = ImCsv
                            Case LoadCsv.FrqSweepcsvVKTZ 'インピーダンス
                                ' Only the impedance branch checks its input: a real part failing
                                ' ValChk is replaced by 1e-12 before the Z to Gamma conversion.
                                If Not val.ValChk(ReCsv) Then
                                    ReCsv = 0.000000000001
                                End If
                                cmn.ZtoGamma(ReCsv, ImCsv, Re, Im)    'Z->Gamma変換
                        End Select
                        ' Each marker starts checked, with no text or operand, Operation opNew and
                        ' Tp set to the import mode. The same frequency goes into both Mkr and the
                        ' shared frequency array.
                        Mkr(i, 0).Check = True
                        Mkr(i, 0).frq = frqCsv
                        Mr_Smith_common.frequency(i) = frqCsv
                        Mkr(i, 0).Im = Im
                        Mkr(i, 0).LenTxt = 0
                        Mkr(i, 0).Norm = False
                        Mkr(i, 0).OpeParam.Im = 0.0#
                        Mkr(i, 0).OpeParam.Re = 0.0#
                        Mkr(i, 0).Operand = 0
                        Mkr(i, 0).Operation = opNew
                        Mkr(i, 0).Re = Re
                        Mkr(i, 0).Tp = tp
                        Mkr(i, 0).Txt = ""
                        i = i + 1
                    Else
                        GoTo LoadError
                    End If
                Loop
                ' Reaching end of file early is also an error, so exactly pntCsv rows must be
                ' present. For pntCsv = 3, a file with two rows fails here.
                If i < pntCsv Then
                    GoTo LoadError
                End If
                ' Math.Round rounds halves to even. For example, 201 points gives 100.5, which
                ' rounds to 100, the middle point. 5 points gives 2.5, which rounds to 2, and 1
                ' point gives 0, so Active_frq stays below the point count.
                Active_frq = Math.Round(pntCsv / 2)
                Sys.StartFrq = Mkr(0, 0).frq
                ' Every declared slot has been read, so the last one holds the stop frequency.
                Sys.StopFrq = Mkr(pntCsv - 1, 0).frq
                ' Marker selection and the mouse-setting state go back to their start values, and
                ' MarkerType records the import mode.
                ActiveMarker = 0
                LastMarker = 0
                MkrSetSts.Clear = False
                MkrSetSts.Command = 0
                MkrSetSts.EndStatus = True
                MkrSetSts.FirstClick = False
                MkrSetSts.MarkerType = tp
                MkrSetSts.MousePoint.Im = 0.0#
                MkrSetSts.MousePoint.Re = 0.0#
                FileClose(1)
                LoadMkrCsv = True
                ' Exit Function is what keeps the success path from running into LoadError below.
                Exit Function
            End If
        End If
LoadError:
        ' The handler closes the file, turns error trapping off and reports the failure. Arrays
        ' and Sys values already set above keep whatever they held when the error hit.
        FileClose(1)
        On Error GoTo 0
        DskErrMsg("マーカデータのインポート", "ファイルアクセスに失敗しました")
        LoadMkrCsv = False
    End Function

    Private Sub ImportCsrMain(ByVal tp As Integer)
        Dim i As Integer
        Dim cnt As Integer
        Dim OldJobName As String = JobName
        '20171026 2D
        If LastCursor < MaxCursor Then
            OpenFileDialog1.Title = "ユーザ定義カーソルのインポート"
            OpenFileDialog1.AddExtension = True
            OpenFileDialog1.DefaultExt = "csv"
            OpenFileDialog1.Filter = "カンマ区切りテキストファイル|*.csv;*.txt|全てのファイル(*.*)|*.*"
            OpenFileDialog1.CheckFileExists = True
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' LastCursor and LastCsrTable are advanced only if CsrRec(0) already holds a
                ' cursor. Otherwise the current indexes are reused.
                If CsrRec(0).Operation = opNew Then
                    i = LastCursor
                    cnt = LastCsrTable
                Else
                    LastCursor = LastCursor + 1
                    i = LastCursor
                    LastCsrTable = LastCsrTable + 1
                    cnt = LastCsrTable
                End If
                ' The slot records operation CsrIpt, with the CsrTable row index in Operand.Re and
                ' MkrNum set to 255.
                CsrRec(i).Operation = CsrIpt
                CsrRec(i).Operand.Re = cnt
                CsrRec(i).MkrNum = 255
                ' JobName is borrowed here only as the path that LoadCsrCsv opens.
                JobName = OpenFileDialog1.FileName()
                If LoadCsrCsv(tp, cnt) Then
                    ' Only the last 35 characters of the path become the cursor's label, so a
                    ' 50-character path loses its first 15.
                    CsrRec(i).OperandTxt = Strings.Right(JobName, 35)
                    MainWindow.Refresh()
                Else
                    ' On failure the slot goes back to opNew, and both counters are stepped back
                    ' unless the slot is 0.
                    CsrRec(i).Operation = opNew
                    CsrRec(i).Operand.Re = 0.0#
                    CsrRec(i).MkrNum = 0
                    If i <> 0 Then
                        LastCursor = LastCursor - 1
                        LastCsrTable = LastCsrTable - 1
                    End If
                End If
                ' The cursor file is read through JobName only, and the job keeps its own file.
                JobName = OldJobName
            End If
        Else
            '20131105
            DskErrMsg("ユーザ定義カーソルのインポート", "これ以上、カーソルを追加することはできません")
        End If
    End Sub

    Private Function LoadCsrCsv(ByVal tp As Integer, ByVal i As Integer) As Boolean
        ' Reads X,Y pairs into row i of CsrTable until end of file, converting each pair by tp in
        ' the same way as the marker import. It then writes a terminator value after the last
        ' point.
        Dim XCsv As Double
        Dim YCsv As Double
        Dim Re As Double
        Dim Im As Double
        Dim cmn As New Mr_Smith_common
        Dim val As New UTL1
        Dim LastPoint As Integer

        On Error GoTo Error_handle
        FileOpen(1, JobName, OpenMode.Input, OpenAccess.Read)
        LastPoint = 0
        ' No count comes first, so the number of points is whatever the file holds, capped at 128.
        ' An odd number of values makes the last Input read past end of file, which ends in
        ' Error_handle.
        Do While (EOF(1) = False)
            Input(1, XCsv)
            Input(1, YCsv)
            Select Case tp
                Case LoadCsv.FrqSweepcsvMag '大きさ・位相角
                    cmn.XY(XCsv, YCsv, Re, Im)
                Case LoadCsv.FrqSweepcsvReIm '実部・虚部
                    Re = XCsv
                    Im = YCsv
                Case LoadCsv.FrqSweepcsvVKTZ 'インピーダンス
                    If Not val.ValChk(XCsv) Then
                        XCsv = 0.000000000001
                    End If
                    cmn.ZtoGamma(XCsv, YCsv, Re, Im)    'Z->Gamma変換
            End Select
            CsrTable(i, LastPoint).Re = Re
            CsrTable(i, LastPoint).Im = Im
            LastPoint = LastPoint + 1
            ' After 128 points LastPoint is 128, so each CsrTable row needs an index 128 to hold
            ' the terminator.
            If LastPoint >= 128 Then Exit Do
        Loop
        ' Re of the slot after the last point is set to &H270F, which is 9999. An empty file
        ' writes it at slot 0 and still returns True.
        CsrTable(i, LastPoint).Re = &H270F
        FileClose(1)
        On Error GoTo 0
        Return True
Error_handle:
        FileClose(1)
        On Error GoTo 0
        DskErrMsg("ユーザ定義カーソルのインポート", "ファイルアクセスに失敗しました")
        Return False
    End Function

    Private Sub ImportCsrMagPhs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportCsrMagPhs.Click
        ImportCsrMain(2)
    End Sub

    Private Sub ImportCsrReIm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportCsrReIm.Click
        ImportCsrMain(3)
    End Sub

    Private Sub ImportCsrZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportCsrZ.Click
        ImportCsrMain(0)
    End Sub

    ''' <summary>
    ''' A key press only records state: Alt sets ALTkey, and F, R, C, W, H, Delete or no key set
    ''' MenuKey. M and T are recorded on release only.
    ''' </summary>
    Private Sub Mr_Smith_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.Alt Then
            ALTkey = True
        End If
        Select Case e.KeyCode
            Case Windows.Forms.Keys.F
                MenuKey = keyF
            Case Windows.Forms.Keys.R
                MenuKey = keyR
            Case Windows.Forms.Keys.C
                MenuKey = keyC
            Case Windows.Forms.Keys.W
                MenuKey = keyW
            Case Windows.Forms.Keys.H
                MenuKey = keyH
            Case Windows.Forms.Keys.Delete
                MenuKey = keyD
            Case Windows.Forms.Keys.None
                MenuKey = keyNon
        End Select
    End Sub

    ''' <summary>
    ''' The release takes a copy of the recorded key and Alt flag and clears both before acting, so
    ''' each release acts once. Without Alt, only Delete acts, and it erases markers only when the
    ''' first marker is checked.
    ''' </summary>
    Private Sub Mr_Smith_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Dim alt As Boolean
        Dim key As Integer

        If e.Alt Then
            ALTkey = True
        End If
        Select Case e.KeyCode
            Case Windows.Forms.Keys.F
                MenuKey = keyF
            Case Windows.Forms.Keys.M
                MenuKey = keyM
            Case Windows.Forms.Keys.R
                MenuKey = keyR
            Case Windows.Forms.Keys.C
                MenuKey = keyC
            Case Windows.Forms.Keys.W
                MenuKey = keyW
            Case Windows.Forms.Keys.T
                MenuKey = keyT
            Case Windows.Forms.Keys.H
                MenuKey = keyH
            Case Windows.Forms.Keys.Delete
                MenuKey = keyD
        End Select
        key = MenuKey
        alt = ALTkey
        MenuKey = keyNon
        ALTkey = False
        If alt Then
            Select Case key
                Case keyF
                    M_program.PerformClick()
                Case keyM
                    M_marker.PerformClick()
                Case keyR
                    M_Rotate.PerformClick()
                Case keyC
                    M_Circle.PerformClick()
                Case keyW
                    M_option.PerformClick()
                Case keyT
                    M_tool.PerformClick()
                Case keyH
                    HelpMenu.PerformClick()
                ' When Alt is released with no letter recorded, ALTkey is set again. So after
                ' pressing and releasing Alt, a plain F release still reads the kept flag and
                ' opens the program menu.
                Case keyNon
                    ALTkey = alt
                Case Else

            End Select
        Else
            If (key = keyD) Then
                If Mkr(0, 0).Check Then
                    EraceMarkerMain()
                End If
            End If
        End If
    End Sub

    Private Sub ConjugatePoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConjugatePoint.Click
        Dim CircleNum As Integer

        ' The erase item for conjugate circles is enabled only when CircleMain reports that it
        ' drew one.
        CircleNum = CsrConj
        If CircleMain(CircleNum) Then
            Enable.Circle.EraseCsr.EraseConj = True
        End If
    End Sub

    Private Sub EraseConj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EraseConj.Click
        Dim c As Integer

        c = CsrConj
        ' The erase acts on the active marker. The erase item's state is then recomputed by
        ' CircleEraseEnableCheck whether or not anything was found.
        If Not EraseCircleMain(ActiveMarker, c) Then NotFindCsrMsg()
        Enable.Circle.EraseCsr.EraseConj = CircleEraseEnableCheck(c)
    End Sub

    '20190927 色の設定追加
    Private Sub SelectColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectColor.Click
        Dim c As New Form_ColorSet

        c.ShowDialog()
    End Sub

    Private Sub ChgCondition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChgCondition.Click
        Dim set_cond As New SetCondition
        Dim ds As New Draw_Chart

        ' MaskRedraw is raised while the settings dialog is open. It is lowered in the
        ' frequency-changed branch, just before the chart is rebuilt.
        MaskRedraw = True
        set_cond.ShowDialog()
        If Sys.FrqChanged Then
            ' After a frequency change the Q cursor item is enabled only when Zo is purely real,
            ' the title names a new job, and the markers are hidden.
            If Mr_Smith_common.Zo.Im = 0.0# Then                        '20180831
                DrawQcursor.Enabled = True
            Else
                DrawQcursor.Enabled = False
            End If
            Me.Text = Sys.Title & " [" & "新規" & "]"
            Me.Markers.Visible = False
            Me.MarkerType.Visible = False
            Scrn.Init = True                '20190602　元旦！
            MaskRedraw = False
            InitChart()
        Else
            MainWindow.Cursor = Cursors.WaitCursor
            ds.RedrawMainWindow()
            MainWindow.Cursor = Cursors.Cross
        End If
    End Sub

    '20200203 再描画
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim ds As New Draw_Chart

        ' The timer disables itself first, so each time it is enabled it gives one redraw followed
        ' by a marker list and menu refresh.
        Timer2.Enabled = False
        MainWindow.Cursor = Cursors.WaitCursor
        ds.RedrawMainWindow()
        Call RenewalMarkerList()
        Call EnableMainMenu()
        MainWindow.Cursor = Cursors.Cross
    End Sub

    Private Sub ImportMkr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportMkr.Click

    End Sub

End Class
