' Draws the chart grid and its overlays (cursor circles, marker points and traces) onto the
' SmithChart picture box, mostly through the one Plot_Graph held in Smith_Chart. RedrawMainWindow
' sets the layer order: it clears the picture, redraws the grid for Sys.ChartType, then cursor
' overlays from CsrRec, then marker traces, then the rotation overlay. TraceMarker sends each
' marker at Active_frq to a helper chosen by its Operation. Each helper loads the marker and its
' operand marker through Mr_Smith_Marker.LoadMarker, then plots through markZ and Plot_Graph. The
' class keeps no state of its own besides Smith_Chart, and reads and sets shared module values
' such as Sys, Active_frq, CsrRec and the Enable flags.
Imports System.Drawing.Drawing2D
Imports Mr_Smith_ver3.Mr_Smith_common
Friend Class Draw_Chart
    ''' <summary>
    ''' Created in the constructor and used by every method here except CircleSWR and CircleQ, which
    ''' each build their own Plot_Graph.
    ''' </summary>
    Friend Smith_Chart As Plot_Graph

    Public Sub New()
        Smith_Chart = New Plot_Graph
    End Sub

    ''' <summary>
    ''' If Sys.ChartType matches none of the three cases, nothing is drawn.
    ''' </summary>
    Friend Sub DrawChart()
        Select Case Sys.ChartType
            Case chZ
                DrawChartZ()
            Case chY
                DrawChartY()
            Case chI
                DrawChartI()
        End Select
    End Sub

    ''' <summary>
    ''' The three chart variants differ only in call order and the pen codes passed. Storing
    ''' Sys.ChartType afterwards makes DrawChart repeat the same variant on later redraws.
    ''' </summary>
    Friend Sub DrawChartI()

        With Smith_Chart
            .Ysmith(SmithChart, 22)
            .Zsmith(SmithChart, 21)
        End With
        Sys.ChartType = chI

    End Sub

    Friend Sub DrawChartY()

        With Smith_Chart
            .Zsmith(SmithChart, 15)
            .Ysmith(SmithChart, 22)
        End With
        Sys.ChartType = chY

    End Sub

    Friend Sub DrawChartZ()

        With Smith_Chart
            .Ysmith(SmithChart, 15)
            .Zsmith(SmithChart, 21)
        End With
        Sys.ChartType = chZ

    End Sub

    ''' <summary>
    ''' Walks cursor records 0 to LastCursor and draws each by its Operation, raising the matching
    ''' Enable erase flag.
    ''' </summary>
    Friend Sub DrawCircle()
        Dim MkrSub As New Mr_Smith_Marker
        Dim frq As Integer = Active_frq
        Dim Re1, Re1_, Im1, Im1_, Ro, Co, Re3, Im3 As Double
        Dim Re4, Im4 As Double
        Dim i As Integer
        Dim i1 As Short
        With Smith_Chart
            ' The outer values are ±50·Zo.Re and the inner ones ±50/Zo.Re; for Zo.Re = 50 they are
            ' -2500/2500 and -1/1. They are used as the range for the constant-R and constant-G
            ' plots, and the upper value as the end for the X and B plots.
            Re1 = -Zo.Re * 50 : Re1_ = Zo.Re * 50
            Im1 = -1 / Zo.Re * 50 : Im1_ = 1 / Zo.Re * 50

            For i = 0 To LastCursor
                Select Case CsrRec(i).Operation
                    Case CsrConstR
                        ' The R and X cursors read the marker in mkZ form, and G and B in mkY
                        ' form. R and G use the real part (Ro), X and B the imaginary part (Co).
                        MkrSub.LoadMarker(Active_frq, CsrRec(i).MkrNum, mkZ, Ro, Co)
                        .plotX(SmithChart, Ro, Re1, Re1_, 31, 1)
                        Enable.Circle.EraseCsr.EraseR = True
                    Case CsrConstG
                        MkrSub.LoadMarker(Active_frq, CsrRec(i).MkrNum, mkY, Ro, Co)
                        .plotB(SmithChart, Ro, Im1, Im1_, 31, 1)
                        Enable.Circle.EraseCsr.EraseG = True
                    Case CsrConstX
                        MkrSub.LoadMarker(Active_frq, CsrRec(i).MkrNum, mkZ, Ro, Co)
                        .plotR(SmithChart, 0, Re1_, Co, 400, 31, 1)
                        Enable.Circle.EraseCsr.EraseX = True
                    Case CsrConstB
                        MkrSub.LoadMarker(Active_frq, CsrRec(i).MkrNum, mkY, Ro, Co)
                        .plotG(SmithChart, 0, Im1_, Co, 400, 31, 1)
                        Enable.Circle.EraseCsr.EraseB = True
                    Case CsrConj
                        ' The conjugate is drawn by negating the imaginary part of the gamma
                        ' point. Index 0 is always loaded, even without a sweep.
                        MkrSub.LoadMarker(0, CsrRec(i).MkrNum, mkG, Re3, Im3)
                        If Sys.FrqSweep = False Then
                            .plotGM(SmithChart, Re3, -Im3, 32)
                        Else
                            .plotGMT(SmithChart, Re3, -Im3, 1)
                            ' Re3/Im3 carry the previous point, so each sweep point joins the one
                            ' before it. With Sys.Point = 3 this draws plotGMT at 0, plotGM at 1,
                            ' plotGMX at 2, and two lines. The active index gets code 1 instead of
                            ' 32, unless it is the last index.
                            For i1 = 1 To Sys.Point - 1
                                MkrSub.LoadMarker(i1, CsrRec(i).MkrNum, mkG, Re4, Im4)
                                If i1 = Sys.Point - 1 Then
                                    .plotGMX(SmithChart, Re4, -Im4, 1)
                                ElseIf i1 = frq Then
                                    .plotGM(SmithChart, Re4, -Im4, 1)
                                Else
                                    .plotGM(SmithChart, Re4, -Im4, 32)
                                End If
                                .Draw_line(SmithChart, Re3, -Im3, Re4, -Im4, .Gen_Pen_Data(32, 1))
                                Re3 = Re4 : Im3 = Im4
                            Next
                        End If
                        Enable.Circle.EraseCsr.EraseConj = True
                    Case CsrSWR
                        ' Operand.Re is the VSWR for SWR, the factor for Q, and a CsrTable row for
                        ' the impedance cursor. The Q case sets only Qcursor.Ers.
                        CircleSWR(CsrRec(i).Operand.Re, 41) : Enable.Circle.EraseCsr.EraseSWR = True
                        Enable.Chart.SWRcursor.Ers = True
                    Case CsrQ
                        CircleQ(CsrRec(i).Operand.Re, 42)
                        Enable.Chart.Qcursor.Ers = True
                    Case CsrIpt
                        CircleReIm(SmithChart, CInt(CsrRec(i).Operand.Re), 43) : Enable.Chart.ImpCursorErase = True
                End Select
            Next
        End With
    End Sub
    ''' <summary>
    ''' Draws a polyline through one CsrTable row, at most 129 segments from columns 0 to 129. It
    ''' stops when the next point's Re is 9999, so that point is never drawn to.
    ''' </summary>
    Friend Sub CircleReIm(ByVal mainwindow As System.Windows.Forms.PictureBox, ByVal TableNum As Integer, ByVal c As Integer)
        Dim d As Integer
        With Smith_Chart
            For d = 0 To 128
                Dim Mx1, Mx2, My1, My2 As Double
                Mx1 = CsrTable(TableNum, d).Re
                My1 = CsrTable(TableNum, d).Im
                Mx2 = CsrTable(TableNum, d + 1).Re
                My2 = CsrTable(TableNum, d + 1).Im
                If Mx2 = 9999 Then Exit For
                .Draw_line(mainwindow, Mx1, My1, Mx2, My2, .Gen_Pen_Data(c, 1))
            Next
        End With
    End Sub

    Friend Sub markZ(ByVal R As Double, ByVal X As Double, ByVal c As Integer) 'xy座標値 X(z=n), Y(Y=n) color=Type n
        Dim U As New Mr_Smith_common
        Dim Gx, Gy As Double
        Dim k1 As Integer
        With Smith_Chart
            U.ZtoGamma(R, X, Gx, Gy)
            ' Codes 0–99 add a style-0 number label and codes 200–299 a style-1 label. Codes
            ' 100–199 add no label, and 300–399 force k1 = 9. For example, 117 gives k1 = 1 and no
            ' label; a code outside 0–399 leaves k1 = 0.
            Select Case c
                Case 0 To 99
                    k1 = c Mod 16
                    .markNO(SmithChart, Gx, Gy, Active_frq, k1, 0)
                Case 100 To 199
                    c -= 100 : k1 = c Mod 16
                Case 200 To 299
                    c -= 200 : k1 = c Mod 16
                    .markNO(SmithChart, Gx, Gy, Active_frq, k1, 1)
                Case 300 To 399
                    c -= 300 : k1 = 9
            End Select
            ' Cases are tested in order, so with only one point (Sys.Point - 1 = 0) plotGMT wins.
            Select Case Active_frq
                Case 0
                    .plotGMT(SmithChart, Gx, Gy, k1)
                Case Sys.Point - 1
                    .plotGMX(SmithChart, Gx, Gy, k1)
                Case Else
                    .plotGM(SmithChart, Gx, Gy, k1)
            End Select
        End With
    End Sub
    ''' <summary>
    ''' MaskRedraw stays True for the whole redraw. Each later layer is drawn after the earlier ones
    ''' on the freshly cleared picture. Cursors are skipped while CsrRec(0) is opNew.
    ''' </summary>
    Friend Sub RedrawMainWindow()
        Dim Ro As New Rotation
        Dim ActiveCsr As Integer = LastCursor
        Mr_Smith.MaskRedraw = True
        If Scrn.Init Then
            Using g As Graphics = SmithChart.CreateGraphics
                g.Clear(Color.White)
            End Using
            DrawChart()
            If CsrRec(0).Operation <> opNew Then
                DrawCircle()
            End If
            If MkrSetSts.Clear = False Then TraceMarker()
            If ParamRotate.FragR Then
                Ro.SetRotateDraw(SmithChart)
            End If
        End If
        Mr_Smith.MaskRedraw = False
    End Sub
    ''' <summary>
    ''' Mn = 0 is never traced here. L = wavelength at Active_frq / √Ep × OpeParam.Im / 360; with
    ''' Lamda 1, Ep 4 and 90 this gives 0.125. frequency(fn) is passed in the Length slot.
    ''' End_Point, as plotLine leaves it, is then marked without a label.
    ''' </summary>
    Private Sub TraceLDmarker(ByVal fn As Short, ByVal Mn As Integer)
        Dim Mkr As New Mr_Smith_Marker
        Dim UTL2 As New UTL2
        Dim Start_Point, OpeParam, End_Point As New COMPLEX
        Dim SW As Integer = 0
        Dim L, Length As Double
        Dim fo As Double = frequency(Active_frq)
        Dim Operand As Integer = Mr_Smith_common.Mkr(fn, Mn).Operand
        With Smith_Chart
            If Mn > 0 Then
                Mkr.LoadMarker(fn, Operand, SW, Start_Point.Re, Start_Point.Im)
                OpeParam.Re = Mr_Smith_common.Mkr(fn, Mn).OpeParam.Re
                OpeParam.Im = 0
                Length = frequency(fn)
                L = UTL2.Lamda(fo) / Math.Sqrt(Ep) * Mr_Smith_common.Mkr(fn, Mn).OpeParam.Im / 360
                .plotLine(True, SmithChart, Start_Point, End_Point, OpeParam, L, Length, 400, Mn, 1)
                markZ(End_Point.Re, End_Point.Im, Mn Mod 16 + 100)
                .markNO(SmithChart, Mr_Smith_common.Mkr(fn, Mn).Re, Mr_Smith_common.Mkr(fn, Mn).Im, fn, Mn, 1)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same as TraceLDmarker, except that OpeParam.Im goes to plotLine unscaled.
    ''' </summary>
    Private Sub TraceLMmarker(ByVal fn As Short, ByVal Mn As Integer)
        Dim Mkr As New Mr_Smith_Marker
        Dim Start_Point, OpeParam, End_Point As New COMPLEX
        Dim SW As Integer = 0
        Dim I_Mkr, Length As Double
        Dim Operand As Integer = Mr_Smith_common.Mkr(fn, Mn).Operand
        With Smith_Chart
            If Mn > 0 Then
                Mkr.LoadMarker(fn, Operand, SW, Start_Point.Re, Start_Point.Im)
                OpeParam.Re = Mr_Smith_common.Mkr(fn, Mn).OpeParam.Re
                OpeParam.Im = 0
                I_Mkr = Mr_Smith_common.Mkr(fn, Mn).OpeParam.Im
                Length = frequency(fn)
                .plotLine(True, SmithChart, Start_Point, End_Point, OpeParam, I_Mkr, Length, 400, Mn, 1)
                markZ(End_Point.Re, End_Point.Im, Mn Mod 16 + 100)
                .markNO(SmithChart, Mr_Smith_common.Mkr(fn, Mn).Re, Mr_Smith_common.Mkr(fn, Mn).Im, fn, Mn, 1)
            End If
        End With
    End Sub
    ''' <summary>
    ''' L = OpeParam.Im × wavelength / √Ep, with no division by 360. A value of 0.25 with Lamda 1
    ''' and Ep 4 gives the same 0.125 as 90 in TraceLDmarker.
    ''' </summary>
    Private Sub TraceLWmarker(ByVal fn As Short, ByVal Mn As Integer)
        Dim Mkr As New Mr_Smith_Marker
        Dim UTL2 As New UTL2
        Dim Start_Point, OpeParam, End_Point As New COMPLEX
        Dim SW As Integer = 0
        Dim L, Length As Double
        Dim fo As Double = frequency(Active_frq)
        Dim Operand As Integer = Mr_Smith_common.Mkr(fn, Mn).Operand
        With Smith_Chart
            If Mn > 0 Then
                Mkr.LoadMarker(fn, Operand, SW, Start_Point.Re, Start_Point.Im)
                OpeParam.Re = Mr_Smith_common.Mkr(fn, Mn).OpeParam.Re
                OpeParam.Im = 0
                Length = frequency(fn)
                L = Mr_Smith_common.Mkr(fn, Mn).OpeParam.Im * (UTL2.Lamda(fo) / Math.Sqrt(Ep))
                .plotLine(True, SmithChart, Start_Point, End_Point, OpeParam, L, Length, 400, Mn, 1)
                markZ(End_Point.Re, End_Point.Im, Mn Mod 16 + 100)
                .markNO(SmithChart, Mr_Smith_common.Mkr(fn, Mn).Re, Mr_Smith_common.Mkr(fn, Mn).Im, fn, Mn, 1)
            End If
        End With
    End Sub
    ''' <summary>
    ''' During a sweep, the loci of LastMarker and then ActiveMarker are drawn first, using each
    ''' marker number as the pen code. When the two are equal, the locus is drawn twice. Markers 0
    ''' to LastMarker at Active_frq then go to helpers: series operations to TraceZmarker, parallel
    ''' operations to TraceYmarker, and line operations to the three line helpers.
    ''' </summary>
    Friend Sub TraceMarker()
        Dim Mkr As New Mr_Smith_Marker
        Dim Disp_mkr As Integer = LastMarker
        Dim freq As Integer = Active_frq
        Dim mnum As Integer = ActiveMarker
        If Not (MkrSetSts.Clear) Then
            Dim SW As Integer
            Dim Xre, Xim As Double
            If Sys.FrqSweep Then TraceFrqLocus(Disp_mkr, Disp_mkr)
            If Sys.FrqSweep Then TraceFrqLocus(mnum, mnum)
            For SW = 0 To Disp_mkr
                ' Only the returned record's Operation is used; Xre/Xim are discarded.
                Select Case Mkr.LoadMarker(freq, SW, opNop, Xre, Xim).Operation
                    Case opNew
                        PrintNewMarker(SW)
                    Case opSerialC
                        TraceZmarker(freq, SW)
                    Case opSerialL
                        TraceZmarker(freq, SW)
                    Case opSerialR
                        TraceZmarker(freq, SW)
                    Case opSerialX
                        TraceZmarker(freq, SW)
                    Case opSerialY
                        TraceZmarker(freq, SW)
                    Case opPararelC
                        TraceYmarker(freq, SW)
                    Case opPararelL
                        TraceYmarker(freq, SW)
                    Case opPararelR
                        TraceYmarker(freq, SW)
                    Case opPararelX
                        TraceYmarker(freq, SW)
                    Case opPararelZ
                        TraceYmarker(freq, SW)
                    Case opConnTL_d
                        TraceLDmarker(freq, SW)
                    Case opConnTL_l
                        TraceLWmarker(freq, SW)
                    Case opConnTL_m
                        TraceLMmarker(freq, SW)
                    Case Else '  ' 該当するマーカタイプがない（有り得ない）
                End Select
            Next
        End If
    End Sub
    Private Sub PrintNewMarker(ByVal i As Integer)
        Dim Mkr As New Mr_Smith_Marker
        Dim frq As Integer = Active_frq
        Dim Re, Im As Double
        ' Nothing is drawn when Check is False. Passing i as the code gives a style-0 label for i
        ' from 0 to 99.
        If Mkr.LoadMarker(frq, i, mkZ, Re, Im).Check Then
            markZ(Re, Im, i)
        End If
    End Sub
    ''' <summary>
    ''' Steps through frequency indexes 0 to Sys.Point-2, marking marker Mn and joining consecutive
    ''' points with pen 51. A point whose Check is False breaks the line on both sides. Index 0 uses
    ''' plotGMT and the active index uses code C, with 0 tested first; other indexes use 52. The
    ''' last index is drawn after the loop with plotGMX, so Sys.Point = 1 draws only that point.
    ''' </summary>
    Private Sub TraceFrqLocus(ByVal Mn As Integer, ByVal C As Integer)
        Dim Mkr As New Mr_Smith_Marker
        With Smith_Chart
            Dim ActiveMkr As Integer = LastMarker
            Dim frq1 As Integer = Active_frq
            Dim mkr1, mkr2 As Marker
            Dim xre As Double, xim As Double
            Dim i As Integer
            For i = 0 To Sys.Point - 2
                mkr1 = Mkr.LoadMarker(i, Mn, opNop, xre, xim)
                mkr2 = Mkr.LoadMarker(i + 1, Mn, opNop, xre, xim)
                If mkr1.Check = True Then
                    Select Case i
                        Case 0
                            .plotGMT(SmithChart, mkr1.Re, mkr1.Im, C)
                        Case frq1
                            .plotGM(SmithChart, mkr1.Re, mkr1.Im, C)
                        Case Else
                            .plotGM(SmithChart, mkr1.Re, mkr1.Im, 52)
                    End Select
                End If
                If mkr1.Check And mkr2.Check Then .Draw_line(SmithChart, mkr1.Re, mkr1.Im, mkr2.Re, mkr2.Im, .Gen_Pen_Data(51, 1))
            Next
            i = Sys.Point - 1
            mkr1 = Mkr.LoadMarker(i, Mn, opNop, xre, xim)
            If mkr1.Check = True Then
                .plotGMX(SmithChart, mkr1.Re, mkr1.Im, C)
            End If
        End With
    End Sub
    ''' <summary>
    ''' SW = 1 loads the marker and its operand marker in admittance form. markZ needs R and X, so
    ''' Point is converted with YtoZ first. For Mn = 18 the code is 102, giving k1 = 2 and no label.
    ''' The label comes from markNO instead, and plotY draws the path from the operand marker to
    ''' this marker.
    ''' </summary>
    Private Sub TraceYmarker(ByVal fn As Integer, ByVal Mn As Integer)
        Dim U As Mr_Smith_common = New Mr_Smith_common
        Dim Mkr As New Mr_Smith_Marker
        With Smith_Chart
            Dim mkrRec As Marker
            Dim Yo, Point As New COMPLEX
            Dim SW As Integer = 1
            Dim Re, Im As Double
            If Mn > 0 Then
                mkrRec = Mkr.LoadMarker(fn, Mn, SW, Point.Re, Point.Im)
                Mkr.LoadMarker(fn, mkrRec.Operand, SW, Yo.Re, Yo.Im)
                U.YtoZ(Point.Re, Point.Im, Re, Im)
                markZ(Re, Im, Mn Mod 16 + 100)
                .markNO(SmithChart, Mr_Smith_common.Mkr(fn, Mn).Re, Mr_Smith_common.Mkr(fn, Mn).Im, fn, Mn, 1)
                .plotY(SmithChart, Yo, Point, 800, Mn Mod 16, 1)
            End If
        End With
    End Sub
    ''' <summary>
    ''' The local Zo hides the module-level Zo here; it holds the operand marker's point. SW = 0
    ''' gives impedance values, so no conversion is needed.
    ''' </summary>
    Private Sub TraceZmarker(ByVal fn As Integer, ByVal Mn As Integer)
        Dim Mkr As New Mr_Smith_Marker
        With Smith_Chart
            Dim mkrRec As Marker
            Dim Zo, Point As New COMPLEX
            Dim SW As Integer = 0
            If Mn > 0 Then
                mkrRec = Mkr.LoadMarker(fn, Mn, SW, Point.Re, Point.Im)
                Mkr.LoadMarker(fn, mkrRec.Operand, SW, Zo.Re, Zo.Im)
                markZ(Point.Re, Point.Im, Mn Mod 16 + 100)
                .markNO(SmithChart, Mr_Smith_common.Mkr(fn, Mn).Re, Mr_Smith_common.Mkr(fn, Mn).Im, fn, Mn, 1)
                .plotZ(SmithChart, Zo, Point, 800, Mn Mod 16, 1)

            End If
        End With
    End Sub
    ''' <summary>
    ''' The circle is centred at 0,0, with its radius taken from SWRtoGamma.
    ''' </summary>
    Private Sub CircleSWR(ByVal VSWR As Double, ByVal c As Integer)
        Dim U As New Mr_Smith_common
        Dim P As New Plot_Graph
        Dim p_ As Pen
        Dim r As Single = CSng(U.SWRtoGamma(VSWR))
        p_ = P.Gen_Pen_Data(c, 1)
        P.Draw_Circle(SmithChart, 0, 0, r, p_)
    End Sub

    ''' <summary>
    ''' Joins segments from (0,0) along X = QF·R, mirrored at -X. R grows by steps of 10^s·Zo.Re/10,
    ''' 45 steps for each s from -2 to 3, giving 270 segments per side. r and rz_ carry the previous
    ''' end so the segments join. With Zo.Re = 50 the first step is 0.05 and R reaches about 250000.
    ''' </summary>
    Private Sub CircleQ(ByVal QF As Double, ByVal c As Integer)
        Dim bz, r, rz, rz_ As Double
        Dim P As New Plot_Graph
        r = 0 : rz_ = 0
        For s As Integer = -2 To 3
            For t As Integer = 1 To 89 Step 2
                bz = r + 10 ^ s * Zo.Re / 10
                rz = bz * QF
                P.LINEZ(SmithChart, r, rz_, bz, rz, c, 1)
                P.LINEZ(SmithChart, r, -rz_, bz, -rz, c, 1)
                r = bz : rz_ = rz
            Next
        Next
    End Sub
End Class
