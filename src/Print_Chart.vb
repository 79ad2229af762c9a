' Prints a Smith-chart page through the PrintPageEventArgs graphics in three layers.
' PrintMainWindow first draws the base chart or charts chosen by Sys.ChartType, then the cursor
' circles recorded in CsrRec, then the markers, so each layer draws over the one before.
' TraceMarker reads each marker's operation code and hands it to a trace routine. That routine
' loads the marker's values and its operand marker's values through Mr_Smith_Marker, draws the
' element path with Print_Graph, then the marker symbol through markZ and, when sweeping, the
' frequency locus. Every step reads shared module state (Active_frq, Sys, Mkr, CsrRec, LastMarker,
' LastCursor, Zo), and GenActMarkerString briefly rewrites Active_frq to format the sweep
' endpoints, then restores it.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports Mr_Smith_ver3.Mr_Smith_common

Public Class Print_Chart


    '*********************************************************
    '
    '   主メニュー用 Chart のプロット
    '
    '*********************************************************

    Friend Sub DrawChart(ByVal e As PrintPageEventArgs)

        ' A Sys.ChartType value other than chZ, chY or chI draws no chart at all.
        Select Case Sys.ChartType
            Case chZ
                DrawChartZ(e)
            Case chY
                DrawChartY(e)
            Case chI
                DrawChartI(e)
        End Select

    End Sub

    '*********************************************************
    '
    '   Smithチャート、逆Smithチャートのプロット
    '
    '*********************************************************

    Friend Sub DrawChartI(ByVal e As PrintPageEventArgs)
        ' Both charts are drawn: the Ysmith plot first, then the Zsmith plot over it. The integer
        ' passed is 22 for Ysmith and 21 for Zsmith, the same values DrawChartY and DrawChartZ
        ' use.
        Dim PrnGraph As New Print_Graph

        PrnGraph.Ysmith(22, e)     '   逆Smithチャート
        PrnGraph.Zsmith(21, e)     '   Smithチャート

    End Sub
    Friend Sub DrawChartY(ByVal e As PrintPageEventArgs)
        Dim PrnGraph As New Print_Graph

        PrnGraph.Ysmith(22, e)     '   逆Smithチャート

    End Sub
    Friend Sub DrawChartZ(ByVal e As PrintPageEventArgs)
        Dim PrnGraph As New Print_Graph

        PrnGraph.Zsmith(21, e)     '   Smithチャート

    End Sub


    '***************************************************************************
    '   CircleメニューでEnableになっているサークルの再プロット
    '***************************************************************************

    Friend Sub DrawCircle(ByVal e As PrintPageEventArgs)

        ' Redraws each cursor record as a circle, arc or line. Marker-based curves use the
        ' marker's value at Active_frq, except the conjugate case, which reads frequency index 0.
        Dim Mkr As New Mr_Smith_Marker
        Dim PrnGraph As New Print_Graph

        Dim rmin As Double, rmax As Double, xmin As Double, xmax As Double
        Dim Rs As Double, Xs As Double
        Dim Gp As Double, Bp As Double


        Dim Impedance As COMPLEX
        Dim CurImpedance As COMPLEX

        Dim i As Integer, F As Integer


        ' Range limits for the constant-value curves scale with Zo.Re. For example, Zo.Re = 50
        ' gives rmin = -2500 and rmax = 2500, while xmin = -1/50*50 = -1 and xmax = 1.
        rmin = -Zo.Re * 50.0#
        rmax = +Zo.Re * 50.0#
        xmin = -1 / Zo.Re * 50.0#
        xmax = +1 / Zo.Re * 50.0#

        ' Records 0 through LastCursor inclusive are visited; an Operation matching no Case draws
        ' nothing.
        For i = 0 To LastCursor

            Select Case CsrRec(i).Operation
                Case CsrConstR
                    ' The marker is loaded in form mkZ, so Rs and Xs hold its series resistance
                    ' and reactance; only Rs selects the curve, which spans rmin to rmax.
                    Mkr.LoadMarker(Active_frq, CsrRec(i).MkrNum, mkZ, Rs, Xs)
                    PrnGraph.plotX(Rs, rmin, rmax, 31, 1, e)            '   定抵抗円
                Case CsrConstG
                    Mkr.LoadMarker(Active_frq, CsrRec(i).MkrNum, mkY, Gp, Bp)
                    ' The marker is loaded in form mkY, and its conductance Gp selects the curve;
                    ' the range passed is xmin to xmax rather than the resistance range.
                    PrnGraph.plotB(Gp, xmin, xmax, 31, 1, e)            '   定抵抗円
                Case CsrConstX
                    Mkr.LoadMarker(Active_frq, CsrRec(i).MkrNum, mkZ, Rs, Xs)
                    ' Only the reactance Xs is used here; the arc runs from resistance 0 to rmax.
                    PrnGraph.plotR(0, rmax, Xs, 400, 31, 1, e)          '   定高周波抵抗円
                Case CsrConstB
                    Mkr.LoadMarker(Active_frq, CsrRec(i).MkrNum, mkY, Gp, Bp)
                    PrnGraph.plotG(0, xmax, Bp, 400, 31, 1, e)          '   定高周波コンダクタンス円
                Case CsrConj
                    ' The marker is read at frequency index 0 in form mkG, and its imaginary part
                    ' is negated before plotting, so the conjugate point is drawn.
                    Mkr.LoadMarker(0, CsrRec(i).MkrNum, mkG, Impedance.Re, Impedance.Im)
                    If Sys.FrqSweep = False Then
                        '   Circle on the Smith Chart
                        PrnGraph.plotGM(Impedance.Re, -Impedance.Im, 32, e)
                    Else
                        '   Circle on the Smith Chart
                        PrnGraph.plotGMT(Impedance.Re, -Impedance.Im, 1, e)
                        ' In sweep mode each later frequency point is joined by a line to the
                        ' point before it. The last index uses the plotGMX symbol and the points
                        ' in between use plotGM, matching markZ's start/end handling. If Sys.Point
                        ' is 1 the loop does not run and only the start point is drawn.
                        For F = 1 To Sys.Point - 1
                            Mkr.LoadMarker(F, CsrRec(i).MkrNum, mkG, CurImpedance.Re, CurImpedance.Im)
                            If F = Sys.Point - 1 Then
                                PrnGraph.plotGMX(CurImpedance.Re, -CurImpedance.Im, 1, e)
                            Else
                                PrnGraph.plotGM(CurImpedance.Re, -CurImpedance.Im, 32, e)
                            End If

                            PrnGraph.Draw_line(Impedance.Re, -Impedance.Im, CurImpedance.Re, -CurImpedance.Im, PrnGraph.Gen_Pen_Data(32, 1, e), e)

                            ' The current point becomes the start of the next segment.
                            Impedance = CurImpedance
                        Next
                    End If

                    ' The flag is set after any conjugate drawing, in both fixed and sweep modes.
                    Enable.Circle.EraseCsr.EraseConj = True

                Case CsrSWR             '   定VSWRサークル
                    ' Operand.Re of the record is taken as the VSWR value, drawn with colour code
                    ' 41.
                    CircleSWR(CsrRec(i).Operand.Re, 41, e)

                Case CsrQ             '   定Q線
                    CircleQ(CsrRec(i).Operand.Re, 42, e)

            End Select
        Next i

    End Sub

    ''' <summary>
    ''' Converts R, X to reflection-coefficient coordinates G, B, derives a colour index from the
    ''' code c, and draws the symbol. Codes 0–99 and 200–299 also draw a numbered label through
    ''' markNO, with types 0 and 1 respectively. Codes 100–199 only set the colour, and codes
    ''' 300–399 use a fixed index 9. A code outside 0–399 leaves ci at 0.
    ''' </summary>
    Friend Sub markZ(ByVal R As Double, ByVal X As Double, ByVal c As Integer, ByVal e As PrintPageEventArgs)
        Dim u As New Mr_Smith_common
        Dim pg As New Print_Graph
        Dim G As Double, B As Double

        u.ZtoGamma(R, X, G, B)
        Dim ci As Integer

        Select Case c
            Case 0 To 99                            '   X Marker No.0 - No.99
                ' For example, c = 18 gives ci = 18 Mod 16 = 2.
                ci = (c Mod 16)
                pg.markNO(G, B, Active_frq, ci, 0, e)              '   ×Circle markOut
            Case 100 To 199                         '   X Marker No.100 - No.199
                ' The trace routines pass Mn Mod 16 + 100. For example, Mn = 21 gives code 105 and
                ' ci = 5, with no numbered label drawn.
                ci = (c - 100) Mod 16
            Case 200 To 299                         '   Y Marker No.200 - No.299
                ci = (c - 200) Mod 16
                pg.markNO(G, B, Active_frq, ci, 1, e)      '   XCircle markOut
            Case 300 To 399                         '   Am & Ph Marker No.300 - No.399
                ci = 9              '   Black
        End Select
        '   Plot Trace マーカ
        Select Case Active_frq
            ' The symbol depends on where Active_frq sits in the sweep. If Sys.Point is 1, index 0
            ' is also the last index, and Case 0 matches first.
            Case 0          '   固定してある
                pg.plotGMT(G, B, ci, e)
            Case Sys.Point - 1
                pg.plotGMX(G, B, ci, e)
            Case Else       '   Trace の Transpet Mode
                pg.plotGM(G, B, ci, e)
        End Select

    End Sub
    '***************************************************************************
    '
    '   印字ビュー のプロット　（CurViewStatus で選択されたプレートを表示）
    '
    '***************************************************************************

    Friend Sub PrintMainWindow(ByVal e As PrintPageEventArgs)
        Dim i As Integer

        i = LastCursor

        '   Smithチャート、逆Smithチャートのプロット
        DrawChart(e)

        '   Plate_Cが選ばれていた場合の処理
        '   *****************************************
        If CsrRec(0).Operation <> opNew Then
            ' Circles are drawn only when the first cursor record holds something other than
            ' opNew.
            DrawCircle(e)
        End If

        '   全てのノーマルマーカー
        '   *********************
        If MkrSetSts.Clear Then
            '   マーカー全消去　（２回ボタンを押した）
        Else
            ' Markers are skipped entirely while MkrSetSts.Clear is set; TraceMarker checks the
            ' same flag again.
            TraceMarker(e)
        End If


    End Sub

    '***************************************************************************
    '***************************************************************************
    '       Z-Smith & Y-Smith onプレートのトレース関数
    '***************************************************************************
    '***************************************************************************


    Private Sub TraceLDmarker(ByVal fn As Short, ByVal Mn As Integer, ByVal e As PrintPageEventArgs)
        ' Draws a transmission-line element whose length is stored as a phase in degrees. The path
        ' runs from the operand marker's value to ResultZ, after which the marker, its locus and
        ' its numbered label are drawn.
        Dim Mkr As New Mr_Smith_Marker
        Dim Util2 As New UTL2
        Dim PrnGraph As New Print_Graph

        Dim SourceZ As COMPLEX
        Dim ResultZ As COMPLEX
        Dim InputY As COMPLEX

        Dim MkrStatus As Integer

        Dim L0 As Double         '  ライン長(electric)
        Dim Lam0 As Double       '  frq.FN上でのlamda
        Dim Frq1 As Double       '  frq.FN

        Dim PhaseL As Double


        MkrStatus = 0


        ' The wavelength comes from frequency(Active_frq), not frequency(fn). The line's physical
        ' length is therefore fixed at the active frequency, while Frq1 sets the frequency it is
        ' plotted at.
        Lam0 = frequency(Active_frq)

        ' Operand holds the index of the source marker the line starts from.
        Dim N As Integer = Mr_Smith_common.Mkr(fn, Mn).Operand

        ' Marker 0 is never traced here, so a line element needs Mn of at least 1.
        If Mn > 0 Then
            Mkr.LoadMarker(fn, N, MkrStatus, SourceZ.Re, SourceZ.Im)
            ' Only the real part of OpeParam is used as the line parameter; the imaginary part of
            ' InputY is forced to 0.
            InputY.Re = Mr_Smith_common.Mkr(fn, Mn).OpeParam.Re
            InputY.Im = 0
            Frq1 = frequency(fn)
            PhaseL = Mr_Smith_common.Mkr(fn, Mn).OpeParam.Im
            ' The stored phase in degrees is scaled by the wavelength at Active_frq. For example,
            ' 90 degrees gives a quarter of Util2.Lamda(Lam0), while the line itself is
            ' plotted at frequency(fn).
            L0 = Util2.Lamda(Lam0) * PhaseL / 360.0

            ' Rline1 Line Length L0 Electric longth
            PrnGraph.plotLine(True, SourceZ, ResultZ, InputY, L0, Frq1, 400, Mn, 1, e)
            '   Z-マーカーのプロット
            markZ(ResultZ.Re, ResultZ.Im, Mn Mod 16 + 100, e)
            '   Frequency Locusのプロット
            TraceFrqLocus(Mn, Mn Mod 16 + 100, e)
            '   ノーマルマーカーのプロット
            PrnGraph.markNO(Mr_Smith_common.Mkr(fn, Mn).Re, Mr_Smith_common.Mkr(fn, Mn).Im, fn, Mn, 1, e)      '   NormalMarker
        End If


    End Sub

    ''' <summary>
    ''' Same drawing sequence as TraceLDmarker, but OpeParam.Im is passed to plotLine as L directly,
    ''' with no wavelength scaling.
    ''' </summary>
    Private Sub TraceLMmarker(ByVal fn As Short, ByVal Mn As Integer, ByVal e As PrintPageEventArgs)
        Dim Mkr As New Mr_Smith_Marker
        Dim PrnGraph As New Print_Graph

        Dim SourceZ As COMPLEX
        Dim ResultZ As COMPLEX
        Dim InputY As COMPLEX

        Dim MkrStatus As Integer

        Dim L As Double          '  ラインのスタブ長の位相(deg)
        Dim Frq1 As Double       '  frq.FN

        MkrStatus = 0


        Dim N As Integer = Mr_Smith_common.Mkr(fn, Mn).Operand
        If Mn > 0 Then
            Mkr.LoadMarker(fn, N, MkrStatus, SourceZ.Re, SourceZ.Im)
            InputY.Re = Mr_Smith_common.Mkr(fn, Mn).OpeParam.Re
            InputY.Im = 0
            L = Mr_Smith_common.Mkr(fn, Mn).OpeParam.Im
            Frq1 = frequency(fn)

            ' Rline1 Line Length L0 Electric longth
            PrnGraph.plotLine(True, SourceZ, ResultZ, InputY, L, Frq1, 400, Mn, 1, e)
            '   Z-マーカーのプロット
            markZ(ResultZ.Re, ResultZ.Im, Mn Mod 16 + 100, e)
            '   Frequency Locusのプロット
            TraceFrqLocus(Mn, Mn Mod 16 + 100, e)
            '   ノーマルマーカーのプロット
            PrnGraph.markNO(Mr_Smith_common.Mkr(fn, Mn).Re, Mr_Smith_common.Mkr(fn, Mn).Im, fn, Mn, 1, e)      '   NormalMarker
        End If

    End Sub

    ''' <summary>
    ''' Same sequence as TraceLDmarker, except the stored length is a multiple of the wavelength
    ''' rather than a phase in degrees.
    ''' </summary>
    Private Sub TraceLWmarker(ByVal fn As Short, ByVal Mn As Integer, ByVal e As PrintPageEventArgs)
        Dim Mkr As New Mr_Smith_Marker
        Dim Util2 As New UTL2
        Dim PrnGraph As New Print_Graph

        Dim SourceZ As COMPLEX
        Dim ResultZ As COMPLEX
        Dim InputY As COMPLEX

        Dim MkrStatus As Integer

        Dim L0 As Double         '  ライン長(electric)
        Dim Lam0 As Double       '  frq.FN上でのlamda
        Dim Frq1 As Double       '  frq.FN

        Dim LineLength As Double


        MkrStatus = 0


        ' As in TraceLDmarker, the wavelength is taken at Active_frq, while the plot frequency is
        ' frequency(fn).
        Lam0 = frequency(Active_frq)

        Dim N As Integer = Mr_Smith_common.Mkr(fn, Mn).Operand

        If Mn > 0 Then
            Mkr.LoadMarker(fn, N, MkrStatus, SourceZ.Re, SourceZ.Im)
            InputY.Re = Mr_Smith_common.Mkr(fn, Mn).OpeParam.Re
            InputY.Im = 0
            Frq1 = frequency(fn)
            LineLength = Mr_Smith_common.Mkr(fn, Mn).OpeParam.Im
            ' The stored length is a multiple of the wavelength at Active_frq. For example, 0.25
            ' gives a quarter of Util2.Lamda(Lam0).
            L0 = LineLength * Util2.Lamda(Lam0)

            ' Rline1 Line Length L0 Electric longth
            PrnGraph.plotLine(True, SourceZ, ResultZ, InputY, L0, Frq1, 400, Mn, 1, e)
            '   Z-マーカーのプロット
            markZ(ResultZ.Re, ResultZ.Im, Mn Mod 16 + 100, e)
            '   Frequency Locusのプロット
            TraceFrqLocus(Mn, Mn Mod 16 + 100, e)
            '   ノーマルマーカーのプロット
            PrnGraph.markNO(Mr_Smith_common.Mkr(fn, Mn).Re, Mr_Smith_common.Mkr(fn, Mn).Im, fn, Mn, 1, e)      '   NormalMarker
        End If

    End Sub

    '*----------------------------------------------------
    '   ノーマルマーカーのプロット
    '*----------------------------------------------------

    Friend Sub TraceMarker(ByVal e As PrintPageEventArgs)
        ' Walks every marker at the active frequency and dispatches on its operation code. In
        ' sweep mode it first draws the loci of ActiveMarker and LastMarker; if both are the same
        ' index, that locus is drawn twice.
        Dim Mkr As New Mr_Smith_Marker
        Dim i As Integer

        Dim R As Double, X As Double

        Dim LastPtr As Integer
        Dim fn As Integer

        LastPtr = LastMarker
        fn = Active_frq
        Dim mkrN As Integer = ActiveMarker

        ' Exiting here skips the loci as well as the individual markers.
        If MkrSetSts.Clear Then Exit Sub
        If Sys.FrqSweep Then TraceFrqLocus(mkrN, mkrN, e)
        If Sys.FrqSweep Then TraceFrqLocus(LastPtr, LastPtr, e)

        ' LoadMarker called with opNop returns the Marker whose Operation picks the routine.
        ' Operations not listed are not drawn. Option Strict Off lets the Integer fn narrow to the
        ' Short parameter of the line routines.
        For i = 0 To LastPtr
            Select Case Mkr.LoadMarker(fn, i, opNop, R, X).Operation
                Case opNew
                    PrintNewMarker(i, e)
                Case opSerialR,
                        opSerialL,
                        opSerialC,
                        opSerialX,
                        opSerialY
                    TraceZmarker(fn, i, e)
                Case opPararelR,
                        opPararelL,
                        opPararelC,
                        opPararelX,
                        opPararelZ
                    TraceYmarker(fn, i, e)
                Case opConnTL_d
                    TraceLDmarker(fn, i, e)
                Case opConnTL_l
                    TraceLWmarker(fn, i, e)
                Case opConnTL_m
                    TraceLMmarker(fn, i, e)
            End Select
        Next i
    End Sub

    ''' <summary>
    ''' Plots an unconnected marker only when its Check flag is set. The index i is passed straight
    ''' to markZ as the code, so indices 0–99 get a numbered label.
    ''' </summary>
    Private Sub PrintNewMarker(ByVal i As Integer, ByVal e As PrintPageEventArgs)
        Dim Mkr As New Mr_Smith_Marker
        Dim fn As Integer = Active_frq
        Dim Mkr_Flag As Boolean
        Dim Mx As Double
        Dim My As Double
        ' マーカーのプロット
        Mkr_Flag = Mkr.LoadMarker(fn, i, mkZ, Mx, My).Check
        If Mkr_Flag Then markZ(Mx, My, i, e)
    End Sub

    '*----------------------------------------------------
    '   周波数掃引モードのとき Frequency Locus を描く
    '*----------------------------------------------------
    Private Sub TraceFrqLocus(ByVal Mn As Integer, ByVal C As Integer, ByVal e As PrintPageEventArgs)
        ' Draws the sweep path of marker Mn, using C as the colour for the start, active and end
        ' points.
        Dim Pmkr As New Mr_Smith_Marker
        Dim PrnGraph As New Print_Graph
        Dim LastPtr As Integer
        Dim d As Integer

        Dim MkrObj0 As Marker
        Dim MkrObj1 As Marker

        Dim R As Double, X As Double
        Dim i As Integer


        LastPtr = LastMarker
        d = Active_frq

        For i = 0 To Sys.Point - 2
            MkrObj0 = Pmkr.LoadMarker(i, Mn, opNop, R, X)      '   255 :  マーカー操作を返してほしい
            MkrObj1 = Pmkr.LoadMarker(i + 1, Mn, opNop, R, X)
            '   プロット・マーカー
            If MkrObj0.Check Then
                ' Case 0 is tested before Case d, so when Active_frq is 0 the start symbol wins.
                ' Points other than the start and the active index use colour 52.
                Select Case i
                    Case 0          '   固定してある
                        PrnGraph.plotGMT(MkrObj0.Re, MkrObj0.Im, C, e)
                    Case d
                        PrnGraph.plotGM(MkrObj0.Re, MkrObj0.Im, C, e)
                    Case Else       '   Trace の Transpet Mode
                        PrnGraph.plotGM(MkrObj0.Re, MkrObj0.Im, 52, e)
                End Select
            End If
            '   プロット・ライン
            If MkrObj0.Check And MkrObj1.Check Then
                PrnGraph.Draw_line(MkrObj0.Re, MkrObj0.Im, MkrObj1.Re, MkrObj1.Im, PrnGraph.Gen_Pen_Data(51, 1, e), e)
            End If
        Next i

        ' The last point is handled outside the loop, because the loop stops one short of it.
        i = Sys.Point - 1
        MkrObj0 = Pmkr.LoadMarker(i, Mn, opNop, R, X)      '   255 :  マーカー操作を返してほしい
        If MkrObj0.Check Then
            ' マーカーのプロット
            PrnGraph.plotGMX(MkrObj0.Re, MkrObj0.Im, C, e)
        End If

    End Sub

    '***************************************************************************
    '***************************************************************************
    '       Z-Smith & Y-Smith onプレートのトレース関数
    '***************************************************************************
    '***************************************************************************
    Private Sub TraceYmarker(ByVal fn As Integer, ByVal Mn As Integer, ByVal e As PrintPageEventArgs)
        ' Loads marker Mn in form 1 into InputY, and its operand marker into InputZ in the same
        ' form. InputY is converted to R, X for markZ, and plotY draws the path between the two
        ' values in colour Mn Mod 16.
        Dim Obj As New Mr_Smith_common
        Dim Mkr As New Mr_Smith_Marker
        Dim PrnGraph As New Print_Graph
        Dim MkrObj0 As Marker
        Dim InputZ As COMPLEX
        Dim InputY As COMPLEX
        Dim MkrStatus As Integer
        Dim R As Double, X As Double

        MkrStatus = 1

        If Mn > 0 Then
            MkrObj0 = Mkr.LoadMarker(fn, Mn, MkrStatus, InputY.Re, InputY.Im)
            Mkr.LoadMarker(fn, MkrObj0.Operand, MkrStatus, InputZ.Re, InputZ.Im)
            Obj.YtoZ(InputY.Re, InputY.Im, R, X)
            '   マーカーのプロット
            markZ(R, X, Mn Mod 16 + 100, e)

            '   ノーマルマーカーのプロット
            PrnGraph.markNO(Mr_Smith_common.Mkr(fn, Mn).Re, Mr_Smith_common.Mkr(fn, Mn).Im, fn, Mn, 1, e)      '   NormalMarker

            '   インピーダンスのプロット
            PrnGraph.plotY(InputZ, InputY, 800, Mn Mod 16, 1, e)

        End If

    End Sub

    ''' <summary>
    ''' Loads marker Mn in form 0 into Impedance, and its operand marker into Gamma in the same
    ''' form. Despite its name, Gamma holds the operand's value. plotZ draws the path from it to
    ''' Impedance.
    ''' </summary>
    Private Sub TraceZmarker(ByVal fn As Integer, ByVal Mn As Integer, ByVal e As PrintPageEventArgs)
        Dim Mkr As New Mr_Smith_Marker

        Dim Impedance As COMPLEX
        Dim Gamma As COMPLEX
        Dim PrnGraph As New Print_Graph
        Dim MkrObj0 As Marker
        Dim MkrStatus As Integer

        MkrStatus = 0


        If Mn > 0 Then
            MkrObj0 = Mkr.LoadMarker(fn, Mn, MkrStatus, Impedance.Re, Impedance.Im)
            Mkr.LoadMarker(fn, MkrObj0.Operand, MkrStatus, Gamma.Re, Gamma.Im)

            '   マーカーのプロット
            markZ(Impedance.Re, Impedance.Im, Mn Mod 16 + 100, e)
            '   ノーマルマーカーのプロット
            PrnGraph.markNO(Mr_Smith_common.Mkr(fn, Mn).Re, Mr_Smith_common.Mkr(fn, Mn).Im, fn, Mn, 1, e)      '   NormalMarker
            '   インピーダンスのプロット
            PrnGraph.plotZ(Gamma, Impedance, 800, Mn Mod 16, 1, e)
        End If

    End Sub
    '***************************************************************************
    '   定VSWRサークルのプロット
    '***************************************************************************

    Private Sub CircleSWR(ByVal VSWR As Double, ByVal c As Integer, ByVal e As PrintPageEventArgs)
        ' Draws a circle centred on the chart origin, with radius equal to the
        ' reflection-coefficient magnitude for the given VSWR. The Double result is narrowed into
        ' the Single Rad.
        Dim Obj As New Mr_Smith_common
        Dim Rad As Single
        Dim Pen As Pen

        Dim PrnGraph As New Print_Graph


        Rad = Obj.SWRtoGamma(VSWR)
        Pen = PrnGraph.Gen_Pen_Data(c, 1, e)
        PrnGraph.Draw_Circle(0, 0, Rad, Pen, e)

    End Sub

    '***************************************************************************
    '   定Q線のプロット
    '***************************************************************************

    Private Sub CircleQ(ByVal QF As Double, ByVal c As Integer, ByVal e As PrintPageEventArgs)
        ' Approximates a constant-Q line as a polyline from the origin, keeping reactance equal to
        ' QF times resistance, mirrored below the real axis.
        Dim PrnGraph As New Print_Graph

        Dim X0 As Double = 0
        Dim Y0 As Double = 0

        Dim X1 As Double
        Dim Y1 As Double

        Dim i As Integer
        Dim j As Integer

        ' Six decades times 45 steps each, since j = 1..89 step 2 runs 45 times. With Zo.Re = 50
        ' the steps are 0.05, 0.5, 5, 50, 500 and 5000, so the last point reaches about 45*5555.55
        ' ≈ 250000.
        For i = -2 To 3         '   logスケール　（２桁分ぐらい２０）
            For j = 1 To 90 Step 2
                X1 = X0 + 10.0# ^ i * Zo.Re / 10.0#
                Y1 = X1 * QF
                PrnGraph.LINEZ(X0, Y0, X1, Y1, c, 1, e)
                PrnGraph.LINEZ(X0, -Y0, X1, -Y1, c, 1, e)
                X0 = X1
                Y0 = Y1
            Next j
        Next i

    End Sub

    '***************************************************************************
    '
    '   印字データ_内部用 の生成（CurViewStatusで選択されたプレートを表示）
    '
    '***************************************************************************
    Friend Function GenActMarkerString() As String

        ' Builds the marker table text for one print page: a header row, a frequency row, then one
        ' row per marker. Each row shows the value at the active frequency and, when sweeping, the
        ' values at the first and last sweep points.
        Dim Mkr As New Mr_Smith_Marker
        Dim Obj As New Mr_Smith_common
        Dim C As New UTL1

        Dim sb As New System.Text.StringBuilder

        Dim i As Integer
        Dim fn As Integer
        Dim EndPt As Double
        Dim Start_Pt As Double

        Dim lx As Integer
        Dim LastIndex As Integer

        fn = Active_frq
        EndPt = Sys.StopFrq
        Start_Pt = Sys.StartFrq

        ' lx is the total width. The first column is 9 wide and the rest share (78 - 9)/3 = 23
        ' each.
        lx = 78

        ' Pages 0 and 1 end at PrintLineCount, and later pages at PrintPageCount + 50. A negative
        ' count leaves LastIndex at 0.
        If PrintPageCount = 0 Then
            '   １ページ目
            LastIndex = PrintLineCount
        ElseIf PrintPageCount = 1 Then
            '   ２ページ目
            LastIndex = PrintLineCount
        ElseIf PrintPageCount > 0 Then
            '   その後
            LastIndex = PrintPageCount + 50
        End If

        ' The end index is clipped so no row goes past LastMarker.
        If LastIndex >= LastMarker Then LastIndex = LastMarker

        'Header Line の生成（CurViewStatusで選択されたプレートを表示）
        sb.Append(C.CentStr("Mkr.No.", 9))
        sb.Append(C.CentStr("Locus", (lx - 9) / 3))
        If Sys.FrqSweep Then
            sb.Append(C.CentStr("△", (lx - 9) / 3))
            sb.Append(C.CentStr("×", (lx - 9) / 3))
        End If
        sb.Append(ControlChars.Cr)
        sb.Append(ControlChars.Lf)

        ' Nine spaces pad this row under the Mkr.No. column.
        sb.Append(Chr(Asc(" ")), 9)
        sb.Append(C.CentStr(C.GMK(frequency(fn)) & "Hz", (lx - 9) / 3))
        If Sys.FrqSweep Then
            sb.Append(C.CentStr(C.GMK(Start_Pt) & "Hz", (lx - 9) / 3))
            sb.Append(C.CentStr(C.GMK(EndPt) & "Hz", (lx - 9) / 3))
        End If

        sb.Append(ControlChars.Cr)
        sb.Append(ControlChars.Lf)

        ' Rows run from PrintPageCount to LastIndex inclusive, and each ends with CR LF.
        For i = PrintPageCount To LastIndex

            '   Markerナンバー
            sb.Append(C.CentStr(Str(i), 9) & " : ")

            '   データの印字
            sb.Append(Obj.GenMkrDisplayTextP(i))

            If Sys.FrqSweep Then

                ' Active_frq is switched to the first and last sweep indices to obtain the
                ' endpoint text, then restored to fn, because the drawing routines also read
                ' Active_frq.
                Active_frq = 0
                sb.Append(" : " & Obj.GenMkrDisplayTextP(i))

                Active_frq = Sys.Point - 1
                sb.Append(" : " & Obj.GenMkrDisplayTextP(i))
                Active_frq = fn

            End If

            sb.Append(ControlChars.Cr)
            sb.Append(ControlChars.Lf)

        Next i

        GenActMarkerString = sb.ToString()

    End Function
    '***************************************************************************
    '
    '   印字データ_外部用　の生成　（Mkrの操作）
    '
    '***************************************************************************
    Private Function GenPrintTxtZ(ByVal R As Double, ByVal X As Double, ByVal C As Integer, ByVal tp As Integer) As String
        ' Formats a complex value as text. C is the requested width, clamped up to a minimum of
        ' 15, and tp picks the notation; any tp other than 0–4 yields "---".
        Dim u As New UTL1


        Dim rr As String, rx As String
        Dim s As String

        Dim ml As Integer
        Dim fl As Integer
        Dim vl As Integer
        Dim dl As Integer

        ml = 1
        fl = 2
        vl = 2
        dl = 5
        Dim MinXl As Integer

        MinXl = ml + fl + vl + dl * 2
        If C < MinXl Then C = MinXl
        ' Each number gets (C - 5)/2 digits, e.g. C = 15 gives 5 and C = 30 gives 12.5, which
        ' Option Strict Off converts to Integer by rounding half to even, giving 12.
        dl = (C - ml - fl - vl) / 2.0#

        rr = u.GMK2(R, 2, dl, False)
        ' X is formatted as its absolute value; in the rectangular forms the -j or +j prefix
        ' carries its sign.
        rx = u.GMK2(Math.Abs(X), 2, dl, False)
        Select Case tp
            ' Forms 0 and 3 both give R±jX with Ω, and form 1 gives the same layout with S.
            Case 0      'argZ
                If X < 0 Then
                    rx = "-j" & rx
                Else
                    rx = "+j" & rx
                End If
                s = rr & rx & "Ω"
            Case 1      'admit
                If X < 0 Then
                    rx = "-j" & rx
                Else
                    rx = "+j" & rx
                End If
                s = rr & rx & "S"
            Case 3
                If X < 0 Then
                    rx = "-j" & rx
                Else
                    rx = "+j" & rx
                End If
                s = rr & rx & "Ω"
            ' Forms 2 and 4 both give magnitude and angle, with "deg" appended.
            Case 2
                rx = "U∠" & rx
                s = rr & rx & "deg"
            Case 4
                rx = "U∠" & rx
                s = rr & rx & "deg"
            Case Else
                s = "---"
        End Select
        GenPrintTxtZ = s
    End Function


End Class
