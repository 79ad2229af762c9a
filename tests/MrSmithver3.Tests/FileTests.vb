Imports System.IO

''' <summary>File menu: import of marker lists and cursors, New, Save, Save as and Open.</summary>
<Collection("Ui")>
Public Class FileTests
    Private ReadOnly m As Mr_Smith = Ui.Main

    ''' <summary>
    ''' Joins the lines with CRLF, adds a trailing CRLF, writes the result into the shared test
    ''' folder, overwriting any file of that name, and returns the full path.
    ''' </summary>
    Friend Shared Function Csv(name As String, ParamArray lines() As String) As String
        Dim p As String = Path.Combine(Ui.Folder, name)
        File.WriteAllText(p, String.Join(vbCrLf, lines) & vbCrLf)
        Return p
    End Function

    ''' <summary>File > Import > Marker list, in the format that the menu item names; a failing import ends in a message.</summary>
    Friend Shared Sub ImportMarkers(item As MenuItem, file As String, Optional failing As Boolean = False)
        ' When the job is unsaved, the question asked before the import is answered No.
        If Not MkrSave Then Ui.Answer(DialogResult.No)
        Ui.AnswerFile(file)
        ' A failing import shows one message, and OK is queued to answer it.
        If failing Then Ui.Answer(DialogResult.OK)
        Ui.Run(Sub() item.PerformClick())
        Ui.Pump(200)
    End Sub

    <Fact>
    Public Sub ImportMarkerListSetsFrequenciesZoAndMarker0InEachFormat()
        Ui.NewJob()
        ' The layout is the point count, then Zo as Re,Im, then one line per frequency with the
        ' frequency followed by two values, so the stop frequency is the last one given, 300 MHz.
        Dim zFile As String = Csv("z.csv", "3", "75,0", "100000000,75,0", "200000000,25,25", "300000000,150,-75")
        ImportMarkers(m.InportZ, zFile)
        Assert.Equal(m.Text, Sys.Title & " [" & zFile & "]")
        Assert.Equal(3, Sys.Point)
        Assert.True(Sys.FrqSweep)
        Assert.Equal(75, Mr_Smith_common.Zo.Re)
        Assert.Equal(300000000.0, frequency(2))
        Assert.Equal(300000000.0, Sys.StopFrq)
        ' Ui.Z(0, n) is marker 0 at frequency n, and values imported in ohms come back unchanged.
        Assert.Equal(25, Ui.Z(0, 1).Re, 6)
        Assert.Equal(25, Ui.Z(0, 1).Im, 6)
        Assert.Equal(150, Ui.Z(0, 2).Re, 6)
        Assert.Single(m.MarkerList.Items)
        ' Worked case: reflection 0.2+j0.4 with Zo 50 gives 50(1.2+j0.4)/(0.8-j0.4) = 50(1+j) =
        ' 50+j50, and 0+j0 gives 50.
        ImportMarkers(m.InportReIm, Csv("reim.csv", "2", "50,0", "1000000000,0.2,0.4", "2000000000,0,0"))
        Assert.Equal(50, Mr_Smith_common.Zo.Re)
        Assert.Equal(50, Ui.Z(0, 0).Re, 6)
        Assert.Equal(50, Ui.Z(0, 0).Im, 6)
        Assert.Equal(50, Ui.Z(0, 1).Re, 6)
        ' Magnitude 0.5 at 90 degrees is stored in Mkr as 0+j0.5; a single point turns off the
        ' sweep and sets the active frequency to 0.
        ImportMarkers(m.InportMagPhase, Csv("mag.csv", "1", "50,0", "1000000000,0.5,90"))
        Assert.False(Sys.FrqSweep)
        Assert.Equal(0, Mkr(0, 0).Re, 9)
        Assert.Equal(0.5, Mkr(0, 0).Im, 9)
        Assert.Equal(0, Active_frq)
    End Sub

    <Fact>
    Public Sub ImportCursorDataDrawsCurvesAndImportCursorEraseRemovesThem()
        Ui.NewJob()
        Dim items() As MenuItem = {m.ImportCsrMagPhs, m.ImportCsrReIm, m.ImportCsrZ}
        ' Cursor files have no header, and each line is one point: magnitude and phase, then Re
        ' and Im, then ohms.
        Dim files() As String = {Csv("c1.csv", "0.5,0", "0.5,90", "0.5,180"),
                                 Csv("c2.csv", "0,0", "0.2,0.4"),
                                 Csv("c3.csv", "50,0", "50,50", "25,25")}
        For i As Integer = 0 To 2
            Dim k As Integer = i
            Ui.AnswerFile(files(k))
            Ui.Run(Sub() items(k).PerformClick())
            Assert.Equal(i, LastCursor)
            Assert.Equal(CsrIpt, CsrRec(i).Operation)
            Assert.Equal(255, CsrRec(i).MkrNum)
            ' OperandTxt ends with the name of the source file.
            Assert.EndsWith(Path.GetFileName(files(i)), CsrRec(i).OperandTxt)
        Next
        ' The job keeps its own file name.
        Assert.Equal("new", JobName)
        ' Operand.Re holds the CsrTable row, column n holds point n, and a real part of 9999
        ' follows the last point.
        Dim row As Integer = CInt(CsrRec(0).Operand.Re)
        Assert.Equal(0.5, CsrTable(row, 1).Im, 9)
        Assert.Equal(-0.5, CsrTable(row, 2).Re, 9)
        Assert.Equal(9999, CsrTable(row, 3).Re)
        Assert.Equal(0.4, CsrTable(CInt(CsrRec(1).Operand.Re), 1).Im, 9)
        ' Worked case: 50+j50 against Zo 50 gives j50/(100+j50) = 0.2+j0.4.
        Assert.Equal(0.2, CsrTable(CInt(CsrRec(2).Operand.Re), 1).Re, 9)
        Ui.Pump(300)
        Assert.True(m.EraseImportCsr.Enabled)
        Dim listed As Integer
        Ui.Answer(Of EraseSWR)(Sub(d)
                                   listed = d.SWRCircleList.Items.Count
                                   ' Selecting index 1 erases the Re/Im curve, so c3 moves down to
                                   ' slot 1 and LastCursor drops to 1.
                                   d.SWRCircleList.SetSelected(1, True)
                                   d.EraseButton.PerformClick()
                                   d.ExitButton.PerformClick()
                               End Sub)
        Ui.Run(Sub() m.EraseImportCsr.PerformClick())
        Assert.Equal(3, listed)
        Assert.Equal(1, LastCursor)
        Assert.EndsWith("c3.csv", CsrRec(1).OperandTxt)
    End Sub

    <Fact>
    Public Sub NewAsksToSaveUnsavedWorkThenStartsAnEmptyChart()
        Ui.NewJob()
        Ui.AddMarker("25", "0")
        ' Cancel at the save question keeps the current job, so marker 0 is still set.
        Ui.Answer(DialogResult.Cancel)
        Ui.Run(Sub() m.All_Clear.PerformClick())
        Assert.True(Mkr(0, 0).Check)
        ' No skips saving, and OK in SetCondition starts the empty job.
        Ui.Answer(DialogResult.No)
        Ui.Answer(Of SetCondition)(Sub(d) d.OK_button.PerformClick())
        Ui.Run(Sub() m.All_Clear.PerformClick())
        Assert.EndsWith(" [新規]", m.Text)
        Assert.False(Mkr(0, 0).Check)
        Assert.True(MkrSetSts.Clear)
        Assert.Equal("new", JobName)
        Assert.False(m.Markers.Visible)
    End Sub

    ''' <summary>A sweep job with two markers, a constant R circle and an imported cursor.</summary>
    Friend Shared Sub MakeJob()
        Dim m As Mr_Smith = Ui.Main
        ' Three points at 500 MHz, 1 GHz and 1.5 GHz, as the saved files show.
        Ui.NewJob(3)
        Ui.AddMarker("25", "10")
        Ui.Answer(Of SetRotate)(Sub(d)
                                    d.ElementValue.Text = "5n"
                                    d.SetButton.PerformClick()
                                    d.CloseButton.PerformClick()
                                End Sub)
        ' The 5n value adds marker 1 from marker 0: at 500 MHz, 2π·5e8·5e-9 = 15.708 ohm plus the
        ' X of 10 gives 25.708, the value checked in the csv row.
        Ui.Run(Sub() m.Rotate_SL.PerformClick())
        ' The R circle takes cursor slot 0, and the imported curve takes slot 1.
        Ui.Run(Sub() m.CircleConstR.PerformClick())
        Ui.AnswerFile(Csv("curve.csv", "0.5,0", "0.5,90"))
        Ui.Run(Sub() m.ImportCsrMagPhs.PerformClick())
    End Sub

    ''' <summary>
    ''' The path comes from the file dialog answer, and its ending picks the format.
    ''' </summary>
    Friend Shared Sub SaveAs(file As String)
        Ui.AnswerFile(file)
        Ui.Run(Sub() Ui.Main.SaveMkrForFileAsNewName.PerformClick())
    End Sub

    <Fact>
    Public Sub SaveAndSaveAsWriteSmtTxtAndCsv()
        MakeJob()
        ' Saving under .smt sets MkrSave and puts the path into the title.
        Dim smt As String = Path.Combine(Ui.Folder, "save.smt")
        SaveAs(smt)
        Assert.True(File.Exists(smt))
        Assert.True(MkrSave)
        Assert.Equal(Sys.Title & " [" & smt & "]", m.Text)
        ' Save writes the same job again under its name.
        File.Delete(smt)
        Ui.AddMarker("50", "0")
        Ui.Run(Sub() m.SaveMkrForFile.PerformClick())
        Assert.True(MkrSave)
        Assert.Contains("#TRUE#", File.ReadAllText(smt))
        ' Four markers over three frequency points.
        Ui.AddMarker("50", "50")
        Dim txt As String = Path.Combine(Ui.Folder, "save.txt"), csvFile As String = Path.Combine(Ui.Folder, "save.csv")
        SaveAs(txt)
        SaveAs(csvFile)
        ' The exports leave the job's file as it was. The ending picks the format in either case,
        ' and any other ending saves nothing and says so.
        Assert.Equal(smt, JobName)
        SaveAs(Path.Combine(Ui.Folder, "upper.TXT"))
        ' An upper-case ending still picks the text format, which starts with the Zo line.
        Assert.StartsWith("""Z0=""", File.ReadAllText(Path.Combine(Ui.Folder, "upper.TXT")))
        Ui.Messages.Clear()
        ' An ending of .dat writes nothing, and OK answers the failure message.
        Ui.AnswerFile(Path.Combine(Ui.Folder, "save.dat"))
        Ui.Answer(DialogResult.OK)
        Ui.Run(Sub() m.SaveMkrForFileAsNewName.PerformClick())
        Assert.Equal("保存に失敗しました", Assert.Single(Ui.Messages))
        Assert.Equal(smt, JobName)
        Dim t() As String = File.ReadAllLines(txt)
        Assert.Equal("""Z0="",50,0,""[ohm]""", t(0))
        Assert.StartsWith("""frequency[Hz]"",500000000,"""",1000000000,"""",1500000000", t(2))
        Assert.Equal(Mkr(0, 0).Re, Val(Split(t(4), ",")(1)), 9)
        Assert.Equal(Mkr(2, 0).Im, Val(Split(t(4), ",")(6)), 9)
        Dim c() As String = File.ReadAllLines(csvFile)
        Assert.Equal("""Marker"",0,"""",1,"""",2,"""",3", c(2))
        Assert.Equal("""frequency"",""R"",""X"",""R"",""X"",""R"",""X"",""R"",""X""", c(3))
        Dim row() As Double = Array.ConvertAll(Split(c(4), ","), Function(v) Val(v))
        Assert.Equal(New Double() {500000000, 25, 10, 25, 25.708, 50, 0, 50, 50}, row, New Tolerance())
        ' Without a sweep, each header line ends before the data row.
        Ui.NewJob()
        Ui.AddMarker("50", "0")
        SaveAs(Path.Combine(Ui.Folder, "single.txt"))
        SaveAs(Path.Combine(Ui.Folder, "single.csv"))
        Assert.Equal("""Mkr No"",""Re"",""Im"",""operation""", File.ReadAllLines(Path.Combine(Ui.Folder, "single.txt"))(3))
        Assert.Equal("""frequency"",""R"",""X""", File.ReadAllLines(Path.Combine(Ui.Folder, "single.csv"))(3))
    End Sub

    <Fact>
    Public Sub OpenRestoresMarkersCursorsAndFrequenciesOfASavedJob()
        MakeJob()
        Dim smt As String = Path.Combine(Ui.Folder, "open.smt")
        SaveAs(smt)
        ' A copy of the marker grid, indexed by frequency then marker, taken before the job is
        ' replaced.
        Dim saved(,) As Marker = CType(Mkr.Clone(), Marker(,))
        Dim curve As COMPLEX = CsrTable(CInt(CsrRec(1).Operand.Re), 1)
        Ui.NewJob()
        ' As in a new session, no imported curve is left in memory.
        Array.Clear(CsrTable, 0, CsrTable.Length)
        Ui.AnswerFile(smt)
        Ui.Run(Sub() m.LoadMkrListFromFile.PerformClick())
        Ui.Pump(200)
        Assert.Equal(Sys.Title & " [" & smt & "]", m.Text)
        Assert.Equal(3, Sys.Point)
        Assert.Equal(1500000000.0, frequency(2))
        Assert.Equal(1, LastMarker)
        For k As Integer = 0 To 2
            For n As Integer = 0 To 1
                Dim a As Marker = saved(k, n), b As Marker = Mkr(k, n)
                ' Numbers are written with 15 digits, so they come back within 1e-12.
                Assert.Equal(a.Re, b.Re, 12)
                Assert.Equal(a.Im, b.Im, 12)
                ' Once Re and Im pass within tolerance they are aligned, so the whole-record
                ' comparison checks the remaining fields.
                a.Re = b.Re : a.Im = b.Im
                Assert.Equal(a, b)
            Next
        Next
        Assert.Equal(1, LastCursor)
        Assert.Equal(CsrConstR, CsrRec(0).Operation)
        Assert.Equal(CsrIpt, CsrRec(1).Operation)
        ' The curve comes back from the saved file, not from memory, since the table was cleared.
        Assert.Equal(curve.Re, CsrTable(CInt(CsrRec(1).Operand.Re), 1).Re, 12)
        Assert.Equal(curve.Im, CsrTable(CInt(CsrRec(1).Operand.Re), 1).Im, 12)
        Assert.Equal(2, m.MarkerList.Items.Count)
    End Sub
End Class

' Compares numbers to three decimals.
Friend Class Tolerance
    Implements Collections.Generic.IEqualityComparer(Of Double)
    Public Overloads Function Equals(x As Double, y As Double) As Boolean Implements Collections.Generic.IEqualityComparer(Of Double).Equals
        ' Worked case: 25.708 against 25.70796 differs by 0.00004 and counts as equal.
        Return Math.Abs(x - y) < 0.001
    End Function
    Public Overloads Function GetHashCode(obj As Double) As Integer Implements Collections.Generic.IEqualityComparer(Of Double).GetHashCode
        ' A constant hash puts every value in one bucket, so hashing never separates two values
        ' that Equals would match.
        Return 0
    End Function
End Class
