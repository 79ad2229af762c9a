' Loads, saves and exports the calculation state kept in the shared Mr_Smith_common fields: marker
' settings, sweep settings, frequencies, the marker table Mkr, the cursor records and the cursor
' table. LoadMkrSmt and SaveMkrSmt read and write the same sequence of fields in the .smt format,
' so the two must change together. SaveMkrTxt and SaveMkrTxtZ write comma-separated exports from
' the same data. Menu handlers first pass through SaveCheck before replacing unsaved work. They
' then put the chosen path into JobName before the reader or writer opens it, and restore the
' earlier name when a load fails or a save does not produce an .smt file. All readers and writers
' use file number 1, and MkrSave is set from the result of an .smt save and read by SaveCheckMain.
Partial Public Class Mr_Smith
    Inherits System.Windows.Forms.Form

#Region "★計算データの読込保存"
    ''' <summary>
    ''' Opens an .smt file chosen by the user and loads it into the shared state. JobName must hold
    ''' the chosen path before LoadMkrSmt runs, because that function opens whatever JobName names.
    ''' </summary>
    Private Sub LoadMkrListFromFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LoadMkrListFromFile.Click
        Dim MkrOpe As New Mr_Smith_Marker
        ' The working directory is captured here so it can be restored on every path out, since
        ' the file dialog can change it.
        Dim DrvNam = CurDir()
        Dim OldJobName As String = Mr_Smith_common.JobName

        ' SaveCheck returns False when the user cancels or the offered save fails, and then no
        ' dialog is shown and nothing is loaded.
        If SaveCheck("計算データファイルを開く") Then
            OpenFileDialog1.Title = "計算データの読み込み"
            OpenFileDialog1.AddExtension = True
            OpenFileDialog1.DefaultExt = "smt"
            OpenFileDialog1.Filter = "Mr.Smithデータファイル(*.smt)|*.smt|全てのファイル(*.*)|*.*"
            OpenFileDialog1.CheckFileExists = True
            If OpenFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Mr_Smith_common.JobName = OpenFileDialog1.FileName
                If LoadMkrSmt() Then
                    'プロットしない指示を設定（MaskRedrawの設定解除まで有効）
                    Mr_Smith_common.Scrn.Init = False
                    'vktからインポートされた抵抗値を描画するための指示
                    MaskRedraw = True
                    '表示データ更新
                    Text = Mr_Smith_common.Sys.Title & " [" & Mr_Smith_common.JobName & "]"

                    '変数初期化
                    Markers.Visible = False
                    MarkerType.Visible = False
                    ' FirstClick is forced to True only when ChkAllFrqMkrSetting returns True;
                    ' otherwise it keeps the value just read from the file.
                    If MkrOpe.ChkAllFrqMkrSetting Then
                        Mr_Smith_common.MkrSetSts.FirstClick = True
                    End If


                    'データ読込で変数を初期化した後にマーカーリスト更新
                    RenewalMarkerList()

                    'プロット許可設定
                    Mr_Smith_common.Scrn.Init = True

                    'vktからインポートデータ描画指示を解除
                    MaskRedraw = False

                    'チャート初期化
                    InitChart()
                Else
                    ' A file that fails to load does not become the job's file.
                    Mr_Smith_common.JobName = OldJobName
                End If
            End If
        End If

        'ディレクトリ復帰
        ChDir(DrvNam)
    End Sub
    ''' <summary>
    ''' Reads the file named by JobName field by field, in exactly the order SaveMkrSmt writes it.
    ''' Input accepts values separated by commas or line breaks alike, so the line layout of the
    ''' file does not matter, only the field order. Any runtime error, including running out of
    ''' fields, jumps to FILE_ERROR, closes the file, shows an error box and returns False.
    ''' </summary>
    Private Function LoadMkrSmt() As Boolean
        Dim i, j, k As Integer
        Dim CursorOperation As Boolean = False

        'ファイルオープンエラー
        On Error GoTo FILE_ERROR

        FileOpen(1, Mr_Smith_common.JobName, OpenMode.Input, OpenAccess.Read)
        'カーソル操作
        Input(1, Mr_Smith_common.MkrSetSts.Clear)
        Input(1, Mr_Smith_common.MkrSetSts.Command)
        Input(1, Mr_Smith_common.MkrSetSts.EndStatus)
        Input(1, Mr_Smith_common.MkrSetSts.FirstClick)
        Input(1, Mr_Smith_common.MkrSetSts.MarkerType)
        Input(1, Mr_Smith_common.MkrSetSts.MousePoint.Im)
        Input(1, Mr_Smith_common.MkrSetSts.MousePoint.Re)
        'システム設定
        Input(1, Mr_Smith_common.Sys.FrqSweep)
        Input(1, Mr_Smith_common.Sys.Point)
        Input(1, Mr_Smith_common.Sys.StartFrq)
        Input(1, Mr_Smith_common.Sys.StopFrq)
        Input(1, Mr_Smith_common.Active_frq)
        'マーカー登録
        ReDim Mr_Smith_common.frequency(Mr_Smith_common.Sys.Point - 1)
        ReDim Rotation.Tmp(Mr_Smith_common.Sys.Point - 1)
        ReDim Mr_Smith_common.Mkr(Mr_Smith_common.Sys.Point - 1, 32)
        ReDim Mr_Smith_common.BUMkr(Mr_Smith_common.Sys.Point - 1)
        For k = 0 To Mr_Smith_common.Sys.Point - 1
            Input(1, Mr_Smith_common.frequency(k))
        Next
        Input(1, Mr_Smith_common.Ep)
        Input(1, Mr_Smith_common.ActiveMarker)
        Input(1, Mr_Smith_common.LastMarker)
        ' Markers are stored one after another, each with all its frequency points. For example,
        ' Point = 3 and LastMarker = 1 give the order Mkr(0,0), Mkr(1,0), Mkr(2,0), Mkr(0,1),
        ' Mkr(1,1), Mkr(2,1), with twelve fields for each.
        For i = 0 To Mr_Smith_common.LastMarker
            For k = 0 To Mr_Smith_common.Sys.Point - 1
                Input(1, Mr_Smith_common.Mkr(k, i).Check)
                Input(1, Mr_Smith_common.Mkr(k, i).frq)
                Input(1, Mr_Smith_common.Mkr(k, i).Im)
                Input(1, Mr_Smith_common.Mkr(k, i).LenTxt)
                Input(1, Mr_Smith_common.Mkr(k, i).Norm)
                Input(1, Mr_Smith_common.Mkr(k, i).OpeParam.Im)
                Input(1, Mr_Smith_common.Mkr(k, i).OpeParam.Re)
                Input(1, Mr_Smith_common.Mkr(k, i).Operand)
                Input(1, Mr_Smith_common.Mkr(k, i).Operation)
                Input(1, Mr_Smith_common.Mkr(k, i).Re)
                Input(1, Mr_Smith_common.Mkr(k, i).Tp)
                Input(1, Mr_Smith_common.Mkr(k, i).Txt)
            Next
        Next
        Input(1, Mr_Smith_common.LastCursor)
        Dim LastCrs As Short = Mr_Smith_common.LastCursor
        ' CsrRec gets MaxCursor + 1 entries whatever LastCursor is, so the loop below requires
        ' LastCursor not to exceed MaxCursor.
        ReDim Mr_Smith_common.CsrRec(MaxCursor)
        For i = 0 To LastCrs
            Input(1, Mr_Smith_common.CsrRec(i).MkrNum)
            Input(1, Mr_Smith_common.CsrRec(i).Operand.Im)
            Input(1, Mr_Smith_common.CsrRec(i).Operand.Re)
            Input(1, Mr_Smith_common.CsrRec(i).Operation)
            ' The cursor table is present in the file only when some record's Operation equals
            ' CsrIpt. This is the same test SaveMkrSmt applies when deciding whether to write it.
            If Mr_Smith_common.CsrRec(i).Operation = CsrIpt Then
                CursorOperation = True
            End If
        Next

        If CursorOperation Then
            Input(1, Mr_Smith_common.LastCsrTable)
            For i = 0 To Mr_Smith_common.LastCsrTable
                ' A row ends with a lone 9999 in place of a Re value, and reading stops there
                ' without an Im. Because j runs to 128, a full row of 128 pairs still meets its
                ' end mark at j = 128.
                For j = 0 To 128
                    Input(1, Mr_Smith_common.CsrTable(i, j).Re)
                    If Mr_Smith_common.CsrTable(i, j).Re = 9999 Then
                        Exit For
                    End If
                    Input(1, Mr_Smith_common.CsrTable(i, j).Im)
                Next
            Next
        End If

        FileClose(1)
        On Error GoTo 0
        Return True

FILE_ERROR:
        FileClose(1)
        On Error GoTo 0
        DskErrMsg("計算データを開く", "ファイルアクセスに失敗しました")
        Return False
    End Function


    ''' <summary>
    ''' Asks the standard not-saved question; the overload below places an extra message above the
    ''' same question.
    ''' </summary>
    Private Function SaveCheck(ByVal Title As String) As Boolean
        Dim Msg As String = "現在の計算は保存されていません" & vbCrLf & "保存しますか？"

        Return SaveCheckMain(Title, Msg)
    End Function
    Private Function SaveCheck(ByVal Title As String, ByVal OptMsg As String) As Boolean
        Dim Msg As String = OptMsg & vbCrLf & "現在の計算は保存されていません" & vbCrLf & "保存しますか？"

        Return SaveCheckMain(Title, Msg)
    End Function
    ''' <summary>
    ''' Returns True when the caller may go on: the state is already saved, the user declines to
    ''' save, or the save succeeds. Returns False on Cancel, on a failed save and on any other
    ''' dialog result. For example, with JobName = "new", Yes opens the save-as dialog; if the user
    ''' then saves as .txt, MkrSave stays False and the caller stops.
    ''' </summary>
    Private Function SaveCheckMain(ByVal Title As String, ByVal Msg As String) As Boolean
        If Mr_Smith_common.MkrSave = False Then
            Select Case DataNoSaveMsg(Title, Msg)
                Case MsgBoxResult.Yes
                    ' A job named "new" goes through the save-as dialog, which sets MkrSave
                    ' itself, and only when an .smt save succeeds.
                    If Mr_Smith_common.JobName = "new" Then
                        SaveMkrAsNewFile()
                    Else
                        Mr_Smith_common.MkrSave = SaveMkrSmt()
                    End If
                    If Mr_Smith_common.MkrSave = False Then
                        Return False
                    End If
                    Return True

                Case MsgBoxResult.No
                    Return True

                Case MsgBoxResult.Cancel
                    Return False
            End Select
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Saves to the current file, or asks for a name when the job is still "new". The directory
    ''' captured on entry is restored afterwards.
    ''' </summary>
    Private Sub SaveMkrForFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveMkrForFile.Click
        Dim DrvNam = CurDir()

        If Mr_Smith_common.JobName = "new" Then
            SaveMkrAsNewFile()
        Else
            Mr_Smith_common.MkrSave = SaveMkrSmt()
        End If

        'ディレクトリ復帰
        ChDir(DrvNam)
    End Sub
    Private Sub SaveMkrForFileAsNewName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveMkrForFileAsNewName.Click
        Dim DrvNam = CurDir()

        SaveMkrAsNewFile()

        'ディレクトリ復帰
        ChDir(DrvNam)
    End Sub
    ''' <summary>
    ''' Asks for a target name and writes the format chosen by its ending. On a successful .smt save
    ''' it marks the state saved, shows the new name in the title and returns at once.
    ''' </summary>
    Private Sub SaveMkrAsNewFile()
        Dim Ext As String
        Dim OldJobName As String = Mr_Smith_common.JobName

        SaveFileDialog1.Title = "名前を付けて現在の計算結果を保存"
        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.DefaultExt = "smt"
        SaveFileDialog1.Filter = "Mr.Smithデータファイル(*.smt)|*.smt|カンマ区切りテキストファイルRe+jIm(*.txt)|*.txt|カンマ区切りテキストファイルR+jX(*.csv)|*.csv|全てのファイル(*.*)|*.*"
        SaveFileDialog1.CheckFileExists = False
        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The writers all open JobName, so the chosen path has to be placed here before any of
            ' them runs.
            Mr_Smith_common.JobName = SaveFileDialog1.FileName
            ' Only the last three characters of the name, in either case, pick the format. Any
            ' other ending writes nothing and reports the failure. Only a saved .smt file becomes
            ' the job's file; the text exports keep JobName.
            Ext = LCase(Microsoft.VisualBasic.Right(Mr_Smith_common.JobName, 3))
            If Ext = "smt" Then
                If SaveMkrSmt() Then
                    Mr_Smith_common.MkrSave = True
                    Text = Mr_Smith_common.Sys.Title & " [" & Mr_Smith_common.JobName & "]"
                    Exit Sub
                End If
            ElseIf Ext = "txt" Then
                SaveMkrTxt()
            ElseIf Ext = "csv" Then
                SaveMkrTxtZ()
            Else
                DskErrMsg("計算結果を保存", "保存に失敗しました")
            End If
            ' A text export, a failed save and an unknown ending keep the job's file name.
            Mr_Smith_common.JobName = OldJobName
        End If
    End Sub
    ''' <summary>
    ''' Writes the state in the order LoadMkrSmt reads it, so a field added here must be added there
    ''' at the same place. Write separates values with commas and WriteLine ends the line. Each
    ''' group's last value therefore has its own statement, and with Point = 1, LastFrq is 0, the
    ''' loops are skipped and only element 0 is written.
    ''' </summary>
    Private Function SaveMkrSmt() As Boolean
        Dim i, j, k As Integer
        Dim ExistCursorOperation As Boolean = False
        Dim LastFrq As Integer = Mr_Smith_common.Sys.Point - 1
        Dim LastMkr As Integer = Mr_Smith_common.LastMarker
        Dim LastCrs As Short = Mr_Smith_common.LastCursor

        On Error GoTo FILE_ERROR

        FileOpen(1, Mr_Smith_common.JobName, OpenMode.Output, OpenAccess.Write)
        'カーソル操作
        WriteLine(1, Mr_Smith_common.MkrSetSts.Clear)
        WriteLine(1, Mr_Smith_common.MkrSetSts.Command)
        WriteLine(1, Mr_Smith_common.MkrSetSts.EndStatus)
        WriteLine(1, Mr_Smith_common.MkrSetSts.FirstClick)
        WriteLine(1, Mr_Smith_common.MkrSetSts.MarkerType)
        WriteLine(1, Mr_Smith_common.MkrSetSts.MousePoint.Im)
        WriteLine(1, Mr_Smith_common.MkrSetSts.MousePoint.Re)
        'システム設定
        WriteLine(1, Mr_Smith_common.Sys.FrqSweep)
        WriteLine(1, Mr_Smith_common.Sys.Point)
        WriteLine(1, Mr_Smith_common.Sys.StartFrq)
        WriteLine(1, Mr_Smith_common.Sys.StopFrq)
        WriteLine(1, Mr_Smith_common.Active_frq)

        '周波数・励振ポート・アクティブマーカー・マーカーの個数を書き込み
        If LastFrq <> 0 Then
            For k = 0 To LastFrq - 1
                Write(1, Mr_Smith_common.frequency(k))
            Next
        End If
        WriteLine(1, Mr_Smith_common.frequency(LastFrq))
        WriteLine(1, Mr_Smith_common.Ep)
        WriteLine(1, Mr_Smith_common.ActiveMarker)
        WriteLine(1, LastMkr)
        'マーカーデータを書き込み
        For i = 0 To LastMkr
            If LastFrq <> 0 Then
                For k = 0 To LastFrq - 1
                    Write(1, Mr_Smith_common.Mkr(k, i).Check)
                    Write(1, Mr_Smith_common.Mkr(k, i).frq)
                    Write(1, Mr_Smith_common.Mkr(k, i).Im)
                    Write(1, Mr_Smith_common.Mkr(k, i).LenTxt)
                    Write(1, Mr_Smith_common.Mkr(k, i).Norm)
                    Write(1, Mr_Smith_common.Mkr(k, i).OpeParam.Im)
                    Write(1, Mr_Smith_common.Mkr(k, i).OpeParam.Re)
                    Write(1, Mr_Smith_common.Mkr(k, i).Operand)
                    Write(1, Mr_Smith_common.Mkr(k, i).Operation)
                    Write(1, Mr_Smith_common.Mkr(k, i).Re)
                    Write(1, Mr_Smith_common.Mkr(k, i).Tp)
                    Write(1, Mr_Smith_common.Mkr(k, i).Txt)
                Next
            End If
            Write(1, Mr_Smith_common.Mkr(LastFrq, i).Check)
            Write(1, Mr_Smith_common.Mkr(LastFrq, i).frq)
            Write(1, Mr_Smith_common.Mkr(LastFrq, i).Im)
            Write(1, Mr_Smith_common.Mkr(LastFrq, i).LenTxt)
            Write(1, Mr_Smith_common.Mkr(LastFrq, i).Norm)
            Write(1, Mr_Smith_common.Mkr(LastFrq, i).OpeParam.Im)
            Write(1, Mr_Smith_common.Mkr(LastFrq, i).OpeParam.Re)
            Write(1, Mr_Smith_common.Mkr(LastFrq, i).Operand)
            Write(1, Mr_Smith_common.Mkr(LastFrq, i).Operation)
            Write(1, Mr_Smith_common.Mkr(LastFrq, i).Re)
            Write(1, Mr_Smith_common.Mkr(LastFrq, i).Tp)
            WriteLine(1, Mr_Smith_common.Mkr(LastFrq, i).Txt)
        Next

        '----< カーソルレコードの更新 >------------------------------------------------------------------------
        'カーソルレコードのインデックスを書き込み
        Write(1, Mr_Smith_common.LastCursor)
        'カーソルレコードを書き込み
        If LastCrs <> 0 Then
            For i = 0 To LastCrs - 1
                Write(1, Mr_Smith_common.CsrRec(i).MkrNum)
                Write(1, Mr_Smith_common.CsrRec(i).Operand.Im)
                Write(1, Mr_Smith_common.CsrRec(i).Operand.Re)
                Write(1, Mr_Smith_common.CsrRec(i).Operation)
                If Mr_Smith_common.CsrRec(i).Operation = CsrIpt Then
                    ExistCursorOperation = True
                End If
            Next
        End If
        Write(1, Mr_Smith_common.CsrRec(LastCrs).MkrNum)
        Write(1, Mr_Smith_common.CsrRec(LastCrs).Operand.Im)
        Write(1, Mr_Smith_common.CsrRec(LastCrs).Operand.Re)
        WriteLine(1, Mr_Smith_common.CsrRec(LastCrs).Operation)
        ' The last record is checked as well, so the table is written whenever any record from 0
        ' to LastCursor has Operation = CsrIpt, the same test LoadMkrSmt uses.
        If Mr_Smith_common.CsrRec(LastCrs).Operation = CsrIpt Then ExistCursorOperation = True
        'カーソルテーブルを書き込み
        If ExistCursorOperation Then
            ' Rows 0 to LastCsrTable follow the row count, with each Re/Im pair and each end mark
            ' on its own line.
            WriteLine(1, Mr_Smith_common.LastCsrTable)
            For i = 0 To Mr_Smith_common.LastCsrTable
                j = 0
                ' At most 128 pairs (j from 0 to 127) are written per row, and the 9999 end mark
                ' is appended after them, so LoadMkrSmt always meets the end mark of a row.
                Do While Mr_Smith_common.CsrTable(i, j).Re <> 9999
                    Write(1, Mr_Smith_common.CsrTable(i, j).Re)
                    WriteLine(1, Mr_Smith_common.CsrTable(i, j).Im)
                    j = j + 1
                    If j > 127 Then
                        Exit Do
                    End If
                Loop
                WriteLine(1, 9999)
            Next
        End If
        FileClose(1)
        On Error GoTo 0
        Return True
FILE_ERROR:
        FileClose(1)
        On Error GoTo 0
        DskErrMsg("計算結果を保存", "ファイルアクセスに失敗しました")
        Return False
    End Function
    ''' <summary>
    ''' Exports each marker's Re and Im as comma-separated text: a Z0 line, an Ep line, a frequency
    ''' header, a column header, then one row per marker ending with its Txt. With FrqSweep off,
    ''' every part holds only the last frequency index.
    ''' </summary>
    Private Function SaveMkrTxt() As Boolean
        Dim i, j As Integer
        Dim LastFrq As Integer = Mr_Smith_common.Sys.Point - 1
        Dim LastMkr As Integer = Mr_Smith_common.LastMarker

        On Error GoTo FILE_ERROR

        FileOpen(1, Mr_Smith_common.JobName, OpenMode.Output, OpenAccess.Write)
        'インピーダンス表示
        WriteLine(1, "Z0=", Mr_Smith_common.Zo.Re, Mr_Smith_common.Zo.Im, "[ohm]")
        'SeriesR + jXの書き込み
        WriteLine(1, "Ep=", Mr_Smith_common.Ep)
        Write(1, "frequency[Hz]")
        ' Each frequency is followed by an empty field so it lines up over its Re/Im column pair.
        ' For example, Point = 2 gives: frequency[Hz], f0, "", f1.
        ' Without a sweep, only the last frequency, which the rows below hold, is written.
        If Mr_Smith_common.Sys.FrqSweep Then
            For j = 0 To LastFrq - 1
                Write(1, Mr_Smith_common.frequency(j), "")
            Next
        End If
        WriteLine(1, Mr_Smith_common.frequency(LastFrq))
        'Series Tableの書き込み
        Write(1, "Mkr No")
        If Mr_Smith_common.Sys.FrqSweep Then
            For j = 0 To LastFrq - 1
                Write(1, "Re", "Im")
            Next
        End If
        ' For Point = 2 with a sweep, the header reads Mkr No, Re, Im, Re, Im, operation, and each
        ' row puts the marker's Txt under operation.
        WriteLine(1, "Re", "Im", "operation")
        If LastMkr <> 0 Then
            For i = 0 To LastMkr - 1
                Write(1, i)
                If Mr_Smith_common.Sys.FrqSweep Then
                    For j = 0 To LastFrq - 1
                        Write(1, Mr_Smith_common.Mkr(j, i).Re)
                        Write(1, Mr_Smith_common.Mkr(j, i).Im)
                    Next
                End If
                Write(1, Mr_Smith_common.Mkr(LastFrq, i).Re)
                Write(1, Mr_Smith_common.Mkr(LastFrq, i).Im)
                WriteLine(1, Mr_Smith_common.Mkr(LastFrq, i).Txt)
            Next
        End If
        ' The last marker is written outside the loop so that its row ends with WriteLine. With
        ' LastMarker = 0, only this row is written.
        i = LastMkr
        Write(1, i)
        If Mr_Smith_common.Sys.FrqSweep Then
            For j = 0 To LastFrq - 1
                Write(1, Mr_Smith_common.Mkr(j, i).Re)
                Write(1, Mr_Smith_common.Mkr(j, i).Im)
            Next
        End If
        Write(1, Mr_Smith_common.Mkr(LastFrq, i).Re)
        Write(1, Mr_Smith_common.Mkr(LastFrq, i).Im)
        WriteLine(1, Mr_Smith_common.Mkr(LastFrq, i).Txt)
        FileClose(1)
        On Error GoTo 0
        Return True

FILE_ERROR:
        FileClose(1)
        On Error GoTo 0
        DskErrMsg("計算結果を保存", "保存に失敗しました")
        Return False
    End Function
    ''' <summary>
    ''' Exports R and X with one column pair per marker and one row per frequency, the transpose of
    ''' the SaveMkrTxt layout. Each Mkr Re/Im pair is passed to Z.GammatoZ, and the two values it
    ''' returns are written as the R and X columns.
    ''' </summary>
    Private Function SaveMkrTxtZ() As Boolean
        Dim i, j As Integer
        Dim Z As New Mr_Smith_common
        Dim LastFrq As Integer = Mr_Smith_common.Sys.Point - 1
        Dim LastMkr As Integer = Mr_Smith_common.LastMarker
        Dim tmpRe, tmpIm As Double

        On Error GoTo FILE_ERROR

        FileOpen(1, Mr_Smith_common.JobName, OpenMode.Output, OpenAccess.Write)
        'インピーダンス表示
        WriteLine(1, "Z0=", Mr_Smith_common.Zo.Re, Mr_Smith_common.Zo.Im, "[ohm]")
        'SeriesR + jXの書き込み
        WriteLine(1, "Ep=", Mr_Smith_common.Ep)
        ' For LastMarker = 1, the two header lines read: Marker, 0, "", 1 and frequency, R, X, R,
        ' X.
        Write(1, "Marker")
        If LastMkr <> 0 Then
            For j = 0 To LastMkr - 1
                Write(1, j, "")
            Next
        End If
        WriteLine(1, LastMkr)
        Write(1, "frequency")
        If LastMkr <> 0 Then
            For j = 0 To LastMkr - 1
                Write(1, "R", "X")
            Next
        End If
        WriteLine(1, "R", "X")
        ' Without a sweep, only the row for the last frequency index, written below, appears.
        If Mr_Smith_common.Sys.FrqSweep Then
            For j = 0 To LastFrq - 1
                Write(1, Mr_Smith_common.frequency(j))
                If LastMkr <> 0 Then
                    For i = 0 To LastMkr - 1
                        Z.GammatoZ(Mr_Smith_common.Mkr(j, i).Re, Mr_Smith_common.Mkr(j, i).Im, tmpRe, tmpIm)
                        Write(1, tmpRe)
                        Write(1, tmpIm)
                    Next
                End If
                Z.GammatoZ(Mr_Smith_common.Mkr(j, LastMkr).Re, Mr_Smith_common.Mkr(j, LastMkr).Im, tmpRe, tmpIm)
                Write(1, tmpRe)
                WriteLine(1, tmpIm)
            Next
        End If
        ' The last frequency row is written outside the loop so that it ends with WriteLine; it is
        ' written whether or not a sweep is set.
        j = LastFrq
        Write(1, Mr_Smith_common.frequency(j))
        If LastMkr <> 0 Then
            For i = 0 To LastMkr - 1
                Z.GammatoZ(Mr_Smith_common.Mkr(j, i).Re, Mr_Smith_common.Mkr(j, i).Im, tmpRe, tmpIm)
                Write(1, tmpRe)
                Write(1, tmpIm)
            Next
        End If
        Z.GammatoZ(Mr_Smith_common.Mkr(j, LastMkr).Re, Mr_Smith_common.Mkr(j, LastMkr).Im, tmpRe, tmpIm)
        Write(1, tmpRe)
        WriteLine(1, tmpIm)
        FileClose(1)
        On Error GoTo 0
        Return True

FILE_ERROR:
        FileClose(1)
        On Error GoTo 0
        DskErrMsg("計算結果を保存", "保存に失敗しました")
        Return False
    End Function
    ''' <summary>
    ''' Beeps, then shows a critical message box with the given title. The callers here ignore the
    ''' returned result.
    ''' </summary>
    Private Function DskErrMsg(ByVal TTL As String, ByVal Msg As String) As MsgBoxResult
        Beep()
        Return MsgBox(Msg, MsgBoxStyle.Critical, TTL)
    End Function
    ''' <summary>
    ''' SaveCheckMain acts only on Yes, No and Cancel from this box; any other result counts as not
    ''' going on.
    ''' </summary>
    Private Function DataNoSaveMsg(ByVal TTL As String, ByVal Msg As String) As MsgBoxResult
        Beep()
        Return MsgBox(Msg, MsgBoxStyle.Exclamation Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton3, TTL)

    End Function
#End Region
#Region "★各種データインポート"
    ''' <summary>
    ''' The three import items differ only in the LoadCsv value they pass to LoadMkrCsvMain.
    ''' </summary>
    Private Sub InportMagPhase_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InportMagPhase.Click
        LoadMkrCsvMain(LoadCsv.FrqSweepcsvMag)
    End Sub
    Private Sub InportReIm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InportReIm.Click
        LoadMkrCsvMain(LoadCsv.FrqSweepcsvReIm)
    End Sub
    Private Sub InportZ_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InportZ.Click
        LoadMkrCsvMain(LoadCsv.FrqSweepcsvVKTZ)
    End Sub
#End Region
End Class
