' Moves a stored Smith-chart marker by one chosen circuit element at every frequency point, draws
' the path for the active point, marks the resulting point for every point, and turns element
' values typed as text into clamped scroll counts. SetRotateDraw drives the drawing. For each
' point, InitTmp loads the marker into the scratch array Mr_Smith_common.Tmp, a mode-specific Draw
' routine writes the new point into Tmp(1), and the loop copies it into this class's own Tmp by
' point index. The RotateNewMarker routines build a label from ParamRotate and save those stored
' points as a new marker, so they rely on SetRotateDraw having run first. The SetCount routines
' map text to a count, either along the E12 series or in linear steps from CounterConst, and
' rewrite the text only when CheckCount had to clamp.
Imports Mr_Smith_ver3.MainModule
Imports Mr_Smith_ver3.Mr_Smith_common
Imports Mr_Smith_ver3.Mr_Smith_D_module

Public Class Rotation

    ''' <summary>
    ''' Holds the result of the last SetRotateDraw for each frequency point index, 0 to 11. Inside
    ''' this class an unqualified Tmp names this field rather than the imported Mr_Smith_common.Tmp
    ''' scratch array, except where a local variable of that name shadows it.
    ''' </summary>
    Friend Shared Tmp(11) As COMPLEX

    ''' <summary>
    ''' Clamps ScrollCount into Min..Max, beeping and setting Over when it had to change it; an
    ''' in-range value is left as is with Over False. For example, 185 with Max 180 becomes 180 and
    ''' Over True. The parameter is an Integer passed ByRef, so a Double argument such as the one in
    ''' SetCountLn is converted to Integer on the way in and written back converted.
    ''' </summary>
    Public Sub CheckCount(ByRef ScrollCount As Integer, Max As Double, Min As Double, ByRef Over As Boolean)
        Select Case ScrollCount
            Case Is > Max
                Beep()
                ScrollCount = Max
                Over = True
            Case Is < Min
                Beep()
                ScrollCount = Min
                Over = True
            Case Else
                Over = False
        End Select
    End Sub

#Region "回転ルーチン"

    ''' <summary>
    ''' Returns the size of one scroll step for the current ParamRotate.Mode. Re True asks for the
    ''' impedance step of the line modes, False for their length step. With Zo.Re of 50 the step is
    ''' 5 for opSerialX and opPararelZ, and 0.002 for opPararelX and opSerialY, since 1 / Zo.Re / 10
    ''' divides twice. Any mode not listed leaves the result at its default of 0.
    ''' </summary>
    Friend Function CounterConst(Re As Boolean) As Double

        Dim Util2 As UTL2 = New UTL2
        Dim f_tmp As Double
        Select Case ParamRotate.Mode
            Case opSerialX, opPararelZ
                CounterConst = Zo.Re / 10
            Case opPararelX, opSerialY
                CounterConst = 1 / Zo.Re / 10
            Case opConnTL_m
                If Re Then
                    CounterConst = Zo.Re / 10
                Else
                    ' The length step is one thousandth of what Util2.Lamda returns for
                    ' Sys.CenterFrq, so the count limit of 10000 in SetCountLn allows ten times
                    ' that value.
                    f_tmp = Sys.CenterFrq
                    CounterConst = Util2.Lamda(f_tmp) / 1000
                End If
            Case opConnTL_l
                If Re Then
                    CounterConst = Zo.Re / 10
                Else
                    ' Steps of 1/200 wavelength; with the limit of 200 in SetCountLnw, a full
                    ' count is one wavelength.
                    CounterConst = 1 / 200
                End If
            Case opConnTL_d
                If Re Then
                    CounterConst = Zo.Re / 10
                Else
                    ' Steps of one degree, matched by the -180..180 range in SetCountLnp.
                    CounterConst = 1.0#
                End If
        End Select


    End Function

    ''' <summary>
    ''' Handles opConnTL_m. The line impedance comes from ElValue and the length from ElValue2
    ''' without any conversion, while the start point is the loaded marker in
    ''' Mr_Smith_common.Tmp(0).
    ''' </summary>
    Private Sub DrawExtention(Lo As Boolean, ByRef MainWindow As PictureBox, ByVal frequency As Double)

        Dim Util1 As UTL1 = New UTL1
        Dim ElValue As Double
        Dim Plot As Plot_Graph = New Plot_Graph
        Dim Chart As Draw_Chart = New Draw_Chart


        Dim PointA As COMPLEX
        Dim PointB As COMPLEX
        Dim PointC As COMPLEX

        PointA.Re = Mr_Smith_common.Tmp(0).Re
        PointA.Im = Mr_Smith_common.Tmp(0).Im

        PointB.Re = Util1.KMG(ParamRotate.ElValue)
        PointB.Im = 0.0#
        ElValue = Util1.KMG(ParamRotate.ElValue2)


        ' PointC is passed in unset and read back afterwards, so the end point stored below is
        ' whatever plotLine leaves in it; Lo tells plotLine whether this is the active point.
        Plot.plotLine(Lo, MainWindow, PointA, PointC, PointB, ElValue, frequency, 800, ActiveMarker Mod 16 + 1, 1)

        ' Tmp(1) holds the end point that SetRotateDraw copies per frequency, and Tmp(2) keeps the
        ' line impedance in Re and the physical length in Im.
        Mr_Smith_common.Tmp(1).Re = PointC.Re
        Mr_Smith_common.Tmp(1).Im = PointC.Im
        Mr_Smith_common.Tmp(2).Re = PointB.Re
        Mr_Smith_common.Tmp(2).Im = ElValue

        ' Unlike the lumped-element routines, the end point is always marked with 100, whether or
        ' not the point is active.
        Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 100)
    End Sub

    ''' <summary>
    ''' Handles opConnTL_d, where ElValue2 is an electrical length in degrees that is converted to a
    ''' physical length before plotting.
    ''' </summary>
    Private Sub DrawExtentionP(Lo As Boolean, ByRef MainWindow As PictureBox, ByVal frequency As Double)

        Dim Util1 As UTL1 = New UTL1
        Dim Util2 As UTL2 = New UTL2

        Dim ElValue As Double
        Dim Plot As Plot_Graph = New Plot_Graph
        Dim Chart As Draw_Chart = New Draw_Chart
        Dim CenterFrq As Double

        Dim PointA As COMPLEX
        Dim PointB As COMPLEX
        Dim PointC As COMPLEX

        ' The conversion uses the active point's frequency for every point, so the physical length
        ' stays fixed while the frequency argument changes from point to point.
        CenterFrq = Mr_Smith_common.frequency(Active_frq)

        PointA.Re = Mr_Smith_common.Tmp(0).Re
        PointA.Im = Mr_Smith_common.Tmp(0).Im

        PointB.Re = Util1.KMG(ParamRotate.ElValue)
        PointB.Im = 0.0#
        ' The wavelength in the medium is Lamda divided by the square root of Ep, and degrees over
        ' 360 take the matching fraction of it; 90 degrees gives a quarter of Lamda / Sqrt(Ep).
        ElValue = Util2.Lamda(CenterFrq) / System.Math.Sqrt(Ep) * Util1.KMG(ParamRotate.ElValue2) / 360


        Plot.plotLine(Lo, MainWindow, PointA, PointC, PointB, ElValue, frequency, 800, ActiveMarker Mod 16 + 1, 1)

        Mr_Smith_common.Tmp(1).Re = PointC.Re
        Mr_Smith_common.Tmp(1).Im = PointC.Im
        Mr_Smith_common.Tmp(2).Re = PointB.Re
        Mr_Smith_common.Tmp(2).Im = ElValue

        Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 100)
    End Sub

    ''' <summary>
    ''' Handles opConnTL_l, where ElValue2 is the length in wavelengths, again measured at the
    ''' active point's frequency for all points.
    ''' </summary>
    Private Sub DrawExtentionW(Lo As Boolean, ByRef MainWindow As PictureBox, ByVal frequency As Double)

        Dim Util1 As UTL1 = New UTL1
        Dim Util2 As UTL2 = New UTL2

        Dim ElValue As Double
        Dim Plot As Plot_Graph = New Plot_Graph
        Dim Chart As Draw_Chart = New Draw_Chart
        Dim CenterFrq As Double

        Dim PointA As COMPLEX
        Dim PointB As COMPLEX
        Dim PointC As COMPLEX


        CenterFrq = Mr_Smith_common.frequency(Active_frq)
        PointA.Re = Mr_Smith_common.Tmp(0).Re
        PointA.Im = Mr_Smith_common.Tmp(0).Im

        PointB.Re = Util1.KMG(ParamRotate.ElValue)
        PointB.Im = 0.0#
        ' For example, 0.25 yields a quarter of Lamda / Sqrt(Ep), the same length that 90 degrees
        ' gives in DrawExtentionP.
        ElValue = Util1.KMG(ParamRotate.ElValue2) * (Util2.Lamda(CenterFrq) / System.Math.Sqrt(Ep))

        Plot.plotLine(Lo, MainWindow, PointA, PointC, PointB, ElValue, frequency, 800, ActiveMarker Mod 16 + 1, 1)

        Mr_Smith_common.Tmp(1).Re = PointC.Re
        Mr_Smith_common.Tmp(1).Im = PointC.Im
        Mr_Smith_common.Tmp(2).Re = PointB.Re
        Mr_Smith_common.Tmp(2).Im = ElValue

        Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 100)
    End Sub


    ''' <summary>
    ''' Adds a shunt susceptance in the admittance plane. Tmp(0) is an admittance here because
    ''' InitTmp loaded it with Type 1, and Im is the new total susceptance computed by
    ''' SetRotateDraw.
    ''' </summary>
    Sub DrawParallel_jB(L As Boolean, ByRef MainWindow As PictureBox, Im As Double)

        Dim Sp As Mr_Smith_common = New Mr_Smith_common
        Dim X_Rdraw As Double
        Dim Y_Rdraw As Double
        Dim plot As Plot_Graph = New Plot_Graph
        Dim Chart As Draw_Chart = New Draw_Chart

        ' Only the active point gets its path drawn along constant conductance; other points only
        ' get a mark.
        If L Then
            plot.plotB(SmithChart, Mr_Smith_common.Tmp(0).Re, Mr_Smith_common.Tmp(0).Im, Im, ActiveMarker Mod 16 + 1, 1)
        End If

        Mr_Smith_common.Tmp(1).Re = Mr_Smith_common.Tmp(0).Re
        Mr_Smith_common.Tmp(1).Im = Im

        ' The admittance result is converted to impedance only to place the mark; Tmp(1) stays in
        ' admittance form.
        Call Sp.YtoZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, X_Rdraw, Y_Rdraw)


        If L Then
            Chart.markZ(X_Rdraw, Y_Rdraw, 100)

        Else
            ' Inactive points use mark code 108 and the active point uses 100, as in every
            ' lumped-element routine below.
            Chart.markZ(X_Rdraw, Y_Rdraw, 108)
        End If
    End Sub


    ''' <summary>
    ''' Adds a shunt conductance: Re is the new total conductance, and the susceptance of Tmp(0) is
    ''' kept.
    ''' </summary>
    Sub DrawParallel_R(L As Boolean, ByRef MainWindow As PictureBox, Re As Double)

        Dim Sp As Mr_Smith_common = New Mr_Smith_common
        Dim X_Rdraw As Double
        Dim Y_Rdraw As Double
        Dim Plot As Plot_Graph = New Plot_Graph
        Dim Chart As Draw_Chart = New Draw_Chart

        If L Then
            Plot.plotG(SmithChart, Mr_Smith_common.Tmp(0).Re, Re, Mr_Smith_common.Tmp(0).Im, 800, ActiveMarker Mod 16 + 1, 1)
        End If

        Mr_Smith_common.Tmp(1).Re = Re
        Mr_Smith_common.Tmp(1).Im = Mr_Smith_common.Tmp(0).Im

        Call Sp.YtoZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, X_Rdraw, Y_Rdraw)

        If L Then
            Chart.markZ(X_Rdraw, Y_Rdraw, 100)

        Else
            Chart.markZ(X_Rdraw, Y_Rdraw, 108)
        End If
    End Sub


    ''' <summary>
    ''' Moves the admittance Tmp(0) to a new admittance with both parts changed, for opPararelZ.
    ''' Tmp(1) is set before plotting because plotY takes both end points.
    ''' </summary>
    Sub DrawParallel_Y(L As Boolean, ByRef MainWindow As PictureBox, Re As Double, Im As Double)

        Dim Sp As Mr_Smith_common = New Mr_Smith_common
        Dim X_Rdraw As Double
        Dim Y_Rdraw As Double
        Dim Plot As Plot_Graph = New Plot_Graph
        Dim Chart As Draw_Chart = New Draw_Chart

        Mr_Smith_common.Tmp(1).Re = Re
        Mr_Smith_common.Tmp(1).Im = Im

        If L Then
            Plot.plotY(SmithChart, Mr_Smith_common.Tmp(0), Mr_Smith_common.Tmp(1), 800, ActiveMarker Mod 16 + 1, 1)
        End If

        Sp.YtoZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, X_Rdraw, Y_Rdraw)

        If L Then
            Chart.markZ(X_Rdraw, Y_Rdraw, 100)
        Else
            Chart.markZ(X_Rdraw, Y_Rdraw, 108)
        End If
    End Sub


    ''' <summary>
    ''' Series reactance in the impedance plane: the resistance is kept, the reactance is replaced
    ''' by Im, and no conversion is needed before marking.
    ''' </summary>
    Sub DrawSerial_jX(L As Boolean, ByRef MainWindow As PictureBox, Im As Double)

        Dim Plot As Plot_Graph = New Plot_Graph
        Dim Chart As Draw_Chart = New Draw_Chart

        If L Then
            Plot.plotX(SmithChart, Mr_Smith_common.Tmp(0).Re, Mr_Smith_common.Tmp(0).Im, Im, ActiveMarker Mod 16 + 1, 1)
        End If

        Mr_Smith_common.Tmp(1).Re = Mr_Smith_common.Tmp(0).Re
        Mr_Smith_common.Tmp(1).Im = Im

        If L Then
            Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 100)
        Else
            Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 108)
        End If
    End Sub


    ''' <summary>
    ''' Series resistance: Re is the new total resistance, and the reactance of Tmp(0) is kept.
    ''' </summary>
    Sub DrawSerial_R(L As Boolean, ByRef MainWindow As PictureBox, Re As Double)

        Dim Plot As Plot_Graph = New Plot_Graph
        Dim Chart As Draw_Chart = New Draw_Chart

        If L Then
            Plot.plotR(SmithChart, Mr_Smith_common.Tmp(0).Re, Re, Mr_Smith_common.Tmp(0).Im, 400, ActiveMarker Mod 16 + 1, 1)
        End If

        Mr_Smith_common.Tmp(1).Re = Re
        Mr_Smith_common.Tmp(1).Im = Mr_Smith_common.Tmp(0).Im

        If L Then
            Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 100)
        Else
            Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 108)
        End If
    End Sub


    ''' <summary>
    ''' Series impedance with both parts changed, for opSerialY; here the path and the active mark
    ''' are drawn inside the same If.
    ''' </summary>
    Sub DrawSerial_Z(L As Boolean, ByRef MainWindow As PictureBox, Re As Double, Im As Double)

        Dim Plot As Plot_Graph = New Plot_Graph
        Dim Chart As Draw_Chart = New Draw_Chart

        Mr_Smith_common.Tmp(1).Re = Re
        Mr_Smith_common.Tmp(1).Im = Im

        If L Then
            Plot.plotZ(SmithChart, Mr_Smith_common.Tmp(0), Mr_Smith_common.Tmp(1), 800, ActiveMarker Mod 16 + 1, 1)
            Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 100)
        Else
            Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 108)
        End If
    End Sub

    ''' <summary>
    ''' Maps a count to its E12 mantissa by its position within the decade. Abs makes negative
    ''' counts wrap the same way, so 14 and -2 both give 1.5. The twelve cases cover every
    ''' remainder, so Mantissa is always set.
    ''' </summary>
    Friend Function GenelateE12(Count As Integer) As Double
        Dim Mantissa As Double
        Select Case Math.Abs(Count) Mod 12
            Case 0
                Mantissa = 1
            Case 1
                Mantissa = 1.2
            Case 2
                Mantissa = 1.5
            Case 3
                Mantissa = 1.8
            Case 4
                Mantissa = 2.2
            Case 5
                Mantissa = 2.7
            Case 6
                Mantissa = 3.3
            Case 7
                Mantissa = 3.9
            Case 8
                Mantissa = 4.7
            Case 9
                Mantissa = 5.6
            Case 10
                Mantissa = 6.8
            Case 11
                Mantissa = 8.2
        End Select
        GenelateE12 = Mantissa
    End Function
    'RLC定数型表示への丸め処理付き
    Friend Sub GenelateLCValue(Count As Integer, ByRef LCvalue As Double)
        Dim Mantissa As Double
        Mantissa = GenelateE12(Count)
        ' The value is the mantissa times ten to the power of -15 plus the decade Count \ 12.
        ' Rounding keeps one more place than the exponent so the mantissa's decimal is kept: Count
        ' 44 gives decade 3, mantissa 4.7, and 4.7e-12 rounded to 13 places. Math.Round accepts at
        ' most 15 places, which is why decade 0 rounds to 15 and not 16. With counts clamped to
        ' 0..180, the places run from 15 down to 1.
        If Count \ 12 = 0 Then
            LCvalue = System.Math.Round((Mantissa * 10 ^ (-15 + Count \ 12)), Math.Abs(-15 + Count \ 12))

        Else
            LCvalue = System.Math.Round((Mantissa * 10 ^ (-15 + Count \ 12)), Math.Abs(-15 + Count \ 12) + 1)
        End If
    End Sub

    'RLC定数型表示への丸め処理付き
    Friend Sub GenelateRValue(Count As Integer, ByRef Rvalue As Double)
        Dim Mantissa As Double
        Mantissa = GenelateE12(Count)
        ' Same scheme with a base exponent of -6. Count 92 gives decade 7, mantissa 4.7, and 4.7
        ' times 10 = 47, rounded to 2 places; Count 72 gives exactly 1.
        If Count \ 12 = 0 Then
            Rvalue = System.Math.Round((Mantissa * 10 ^ (-6 + Count \ 12)), Math.Abs(-6 + Count \ 12))

        Else
            Rvalue = System.Math.Round((Mantissa * 10 ^ (-6 + Count \ 12)), Math.Abs(-6 + Count \ 12) + 1)
        End If
    End Sub


    ''' <summary>
    ''' Loads marker ParamRotate.Marker at point Frq as the start of the rotation, asking LoadMarker
    ''' for impedance (Type 0) or admittance (Type 1) according to the mode; modes not listed keep
    ''' Type 0.
    ''' </summary>
    Sub InitTmp(Frq As Integer)

        Dim Fm As Mr_Smith_Marker = New Mr_Smith_Marker

        Dim Re As Double
        Dim Im As Double
        Dim Type As Integer
        Select Case ParamRotate.Mode
            Case opConnTL_l, opConnTL_m, opConnTL_d, opSerialY
                Type = 0
                ' Line modes and opSerialY also reset Tmp(2) to the real part of Zo.
                Mr_Smith_common.Tmp(2) = Zo
                Mr_Smith_common.Tmp(2).Im = 0.0#

            Case opPararelC, opPararelL, opPararelR, opPararelX, opPararelZ
                Type = 1

            Case opSerialC, opSerialL, opSerialR, opSerialX
                Type = 0
        End Select


        Call Fm.LoadMarker(Frq, ParamRotate.Marker, Type, Re, Im)
        Mr_Smith_common.Tmp(0).Re = Re
        Mr_Smith_common.Tmp(0).Im = Im
        ' Copying the start into Tmp(1) means a mode that draws nothing still leaves the unchanged
        ' marker as its result.
        Mr_Smith_common.Tmp(1) = Mr_Smith_common.Tmp(0)


    End Sub

#End Region
#Region "マーカ設定"
    ''' <summary>
    ''' Saves the stored result for point frq as an admittance marker (mkY), with the label, the
    ''' mode and both element values packed into EL; the parallel-mode label routines call it.
    ''' Tmp(frq) here is this class's field, so SetRotateDraw must have filled it first.
    ''' </summary>
    Public Sub RotateMkrSetY(Mk As Boolean, frq As Short, RotateMkr As String)

        Dim Fm As Mr_Smith_Marker = New Mr_Smith_Marker
        Dim Util1 As UTL1 = New UTL1
        Dim EL As COMPLEX
        EL.Re = Util1.KMG(ParamRotate.ElValue)
        EL.Im = Util1.KMG(ParamRotate.ElValue2)
        Fm.SaveMarker(frq, Tmp(frq).Re, Tmp(frq).Im, mkY, RotateMkr, ParamRotate.Mode, EL)

    End Sub


    ''' <summary>
    ''' Impedance counterpart of RotateMkrSetY, used by the series and line modes.
    ''' </summary>
    Public Sub RotateMkrSetZ(Mk As Boolean, frq As Short, RotateMkr As String)

        Dim Fm As Mr_Smith_Marker = New Mr_Smith_Marker
        Dim Util1 As UTL1 = New UTL1
        Dim EL As COMPLEX
        EL.Re = Util1.KMG(ParamRotate.ElValue)
        EL.Im = Util1.KMG(ParamRotate.ElValue2)
        Fm.SaveMarker(frq, Tmp(frq).Re, Tmp(frq).Im, mkZ, RotateMkr, ParamRotate.Mode, EL)

    End Sub

    '回転モードによって追加時のマーカ名を設定する
    Public Sub RotateNewMarkerLN(Mk As Boolean, frq As Short)

        ' The line-mode labels show the raw ElValue and ElValue2 text with the unit of each mode:
        ' metres here, degrees for LNP and wavelengths for LNW. All three save as impedance
        ' markers.
        Dim Util1 As UTL1 = New UTL1
        Dim RotateMkr As String = Util1.SPdel("[" & ParamRotate.ElValue & "Ω/" & ParamRotate.ElValue2 & "m]")
        Call RotateMkrSetZ(Mk, frq, RotateMkr)
    End Sub

    Public Sub RotateNewMarkerLNP(Mk As Boolean, frq As Short)

        Dim Util1 As UTL1 = New UTL1
        Dim RotateMkr As String = Util1.SPdel("[" & ParamRotate.ElValue & "Ω/" & ParamRotate.ElValue2 & "deg]")
        Call RotateMkrSetZ(Mk, frq, RotateMkr)
    End Sub
    Public Sub RotateNewMarkerLNW(Mk As Boolean, frq As Short)

        Dim Util1 As UTL1 = New UTL1
        Dim RotateMkr As String = Util1.SPdel("[" & ParamRotate.ElValue & "Ω/" & ParamRotate.ElValue2 & "λ]")
        Call RotateMkrSetZ(Mk, frq, RotateMkr)
    End Sub

    Public Sub RotateNewMarkerPC(Mk As Boolean, frq As Short)

        Dim Util1 As UTL1 = New UTL1
        Dim RotateMkr As String = "[//" & Util1.SPdel(ParamRotate.ElValue) & "F]"
        Call RotateMkrSetY(Mk, frq, RotateMkr)
    End Sub

    Public Sub RotateNewMarkerPL(Mk As Boolean, frq As Short)

        Dim Util1 As UTL1 = New UTL1
        Dim RotateMkr As String = "[//" & Util1.SPdel(ParamRotate.ElValue) & "H]"
        Call RotateMkrSetY(Mk, frq, RotateMkr)
    End Sub

    Public Sub RotateNewMarkerPR(Mk As Boolean, frq As Short)

        Dim Util1 As UTL1 = New UTL1
        Dim RotateMkr As String = "[//" & Util1.SPdel(ParamRotate.ElValue) & "Ω]"
        Call RotateMkrSetY(Mk, frq, RotateMkr)
    End Sub

    Public Sub RotateNewMarkerPX(Mk As Boolean, frq As Short)

        Dim Util1 As UTL1 = New UTL1
        Dim RotateMkr As String
        ' The sign is written as -j or +j and GMK gets the absolute value, so an ElValue of -0.02
        ' yields " [-j" followed by GMK(0.02) and "S]".
        Dim ElVal As Double = Util1.KMG(ParamRotate.ElValue)
        If ElVal < 0 Then
            RotateMkr = " [-j" & Util1.GMK(Math.Abs(ElVal)) & "S]"
        Else
            RotateMkr = " [+j" & Util1.GMK(Math.Abs(ElVal)) & "S]"
        End If
        Call RotateMkrSetY(Mk, frq, RotateMkr)
    End Sub

    Public Sub RotateNewMarkerPZ(Mk As Boolean, frq As Short)

        Dim Util1 As UTL1 = New UTL1
        Dim RotateMkr As String
        Dim ElVal As Double = Util1.KMG(ParamRotate.ElValue)
        Dim ElVal2 As Double = Util1.KMG(ParamRotate.ElValue2)
        ' Only the sign of the second value picks -j or +j; the first value is always shown
        ' without a sign.
        If ElVal2 < 0 Then
            RotateMkr = Util1.SPdel("[//" & Util1.GMK(Math.Abs(ElVal)) & "-j" & Util1.GMK(Math.Abs(ElVal2)) & "Ω]")
        Else
            RotateMkr = Util1.SPdel("[//" & Util1.GMK(Math.Abs(ElVal)) & "+j" & Util1.GMK(Math.Abs(ElVal2)) & "Ω]")
        End If
        Call RotateMkrSetY(Mk, frq, RotateMkr)
    End Sub

    Public Sub RotateNewMarkerSC(Mk As Boolean, frq As Short)

        Dim Util1 As UTL1 = New UTL1
        ' Series labels begin with + and parallel labels with //, which tells the two kinds of
        ' marker apart.
        Dim RotateMkr As String = "[+ " & Util1.SPdel(ParamRotate.ElValue) & "F]"
        Call RotateMkrSetZ(Mk, frq, RotateMkr)
    End Sub

    Public Sub RotateNewMarkerSL(Mk As Boolean, frq As Short)

        Dim Util1 As UTL1 = New UTL1
        Dim RotateMkr As String = "[+ " & Util1.SPdel(ParamRotate.ElValue) & "H]"
        Call RotateMkrSetZ(Mk, frq, RotateMkr)
    End Sub

    Public Sub RotateNewMarkerSR(Mk As Boolean, frq As Short)

        Dim Util1 As UTL1 = New UTL1
        Dim RotateMkr As String = "[+" & Util1.SPdel(ParamRotate.ElValue) & "Ω]"
        Call RotateMkrSetZ(Mk, frq, RotateMkr)
    End Sub

    Public Sub RotateNewMarkerSX(Mk As Boolean, frq As Short)

        Dim Util1 As UTL1 = New UTL1
        Dim RotateMkr As String
        Dim ElVal As Double = Util1.KMG(ParamRotate.ElValue)
        If ElVal < 0 Then
            RotateMkr = " [-j" & Util1.GMK(Math.Abs(ElVal)) & "Ω]"
        Else
            RotateMkr = " [+j" & Util1.GMK(Math.Abs(ElVal)) & "Ω]"
        End If
        Call RotateMkrSetZ(Mk, frq, RotateMkr)
    End Sub

    Friend Sub RotateNewMarkerSY(Mk As Boolean, frq As Short)

        Dim Util1 As UTL1 = New UTL1
        Dim RotateMkr As String
        Dim ElVal As Double = Util1.KMG(ParamRotate.ElValue)
        Dim ElVal2 As Double = Util1.KMG(ParamRotate.ElValue2)
        ' Same label form as PZ without the // prefix, saved as an impedance marker because
        ' opSerialY adds a series impedance.
        If ElVal2 < 0 Then
            RotateMkr = Util1.SPdel("[" & Util1.GMK(Math.Abs(ElVal)) & "-j" & Util1.GMK(Math.Abs(ElVal2)) & "S]")
        Else
            RotateMkr = Util1.SPdel("[" & Util1.GMK(Math.Abs(ElVal)) & "+j" & Util1.GMK(Math.Abs(ElVal2)) & "S]")
        End If
        Call RotateMkrSetZ(Mk, frq, RotateMkr)
    End Sub
#End Region

#Region "追加２"
    'MainWindowに結合関連データを描く
    Friend Sub SetRotateDraw(ByRef MainWindow As PictureBox)
        ' Runs every frequency point through InitTmp and the Draw routine of the current mode,
        ' computing the new coordinate from Mr_Smith_common.Tmp(0) and the element value at that
        ' point's own frequency.
        Dim Utl As UTL1 = New UTL1
        Dim Sp As Mr_Smith_common = New Mr_Smith_common

        Dim frq As Integer
        Dim CenterFrq As Double
        Dim Activate As Boolean

        With ParamRotate


            For frq = 0 To Sys.Point - 1
                CenterFrq = frequency(frq)
                'アクティブなポイントかどうか
                If frq = Active_frq Then
                    Activate = True
                Else
                    Activate = False
                End If
                ' InitTmp reloads the scratch array for this point, so values from the previous
                ' point never carry over.
                Call InitTmp(frq)

                Select Case ParamRotate.Mode
                    Case opSerialX
                        Dim Im As Double = Mr_Smith_common.Tmp(0).Im + Utl.KMG(.ElValue)
                        Call DrawSerial_jX(Activate, MainWindow, Im)

                    Case opSerialC
                        ' Serial C and parallel L both use Sp.Xc_Bl, and serial L and parallel C
                        ' both use Sp.Xl_Bc. The result is added to the existing reactance or
                        ' susceptance of the start point.
                        Dim Im As Double = Mr_Smith_common.Tmp(0).Im + Sp.Xc_Bl(CenterFrq, Utl.KMG(.ElValue))
                        Call DrawSerial_jX(Activate, MainWindow, Im)

                    Case opSerialL
                        Dim Im As Double = Mr_Smith_common.Tmp(0).Im + Sp.Xl_Bc(CenterFrq, Utl.KMG(.ElValue))
                        Call DrawSerial_jX(Activate, MainWindow, Im)

                    Case opSerialR
                        Dim Re As Double = Mr_Smith_common.Tmp(0).Re + Utl.KMG(.ElValue)
                        Call DrawSerial_R(Activate, MainWindow, Re)

                    Case opPararelC
                        Dim Im As Double = Mr_Smith_common.Tmp(0).Im + Sp.Xl_Bc(CenterFrq, Utl.KMG(.ElValue))
                        Call DrawParallel_jB(Activate, MainWindow, Im)

                    Case opPararelL
                        Dim Im As Double = Mr_Smith_common.Tmp(0).Im + Sp.Xc_Bl(CenterFrq, Utl.KMG(.ElValue))
                        Call DrawParallel_jB(Activate, MainWindow, Im)

                    Case opPararelR
                        ' A shunt resistor adds its conductance 1/R: 50 ohms raises the
                        ' conductance of the admittance start point by 0.02.
                        Dim Re As Double = Mr_Smith_common.Tmp(0).Re + 1 / Utl.KMG(.ElValue)
                        Call DrawParallel_R(Activate, MainWindow, Re)

                    Case opPararelX
                        Dim Im As Double = Mr_Smith_common.Tmp(0).Im + Utl.KMG(.ElValue)
                        Call DrawParallel_jB(Activate, MainWindow, Im)

                    Case opSerialY
                        Dim Dx As Double
                        Dim Dy As Double
                        ' The element's pair goes through the same Sp.YtoZ call in opSerialY and
                        ' opPararelZ. It is added to an impedance start in the first and to an
                        ' admittance start in the second, as InitTmp loaded them.
                        Call Sp.YtoZ(Utl.KMG(.ElValue), Utl.KMG(.ElValue2), Dx, Dy)
                        Dim Re As Double = Mr_Smith_common.Tmp(0).Re + Dx
                        Dim Im As Double = Mr_Smith_common.Tmp(0).Im + Dy
                        Call DrawSerial_Z(Activate, MainWindow, Re, Im)

                    Case opPararelZ

                        Dim Dx As Double
                        Dim Dy As Double
                        Call Sp.YtoZ(Utl.KMG(.ElValue), Utl.KMG(.ElValue2), Dx, Dy)
                        Dim Re As Double = Mr_Smith_common.Tmp(0).Re + Dx
                        Dim Im As Double = Mr_Smith_common.Tmp(0).Im + Dy
                        Call DrawParallel_Y(Activate, MainWindow, Re, Im)

                    Case opConnTL_m
                        ' Line modes compute their own end point from Tmp(0) inside the Draw
                        ' routine.
                        Call DrawExtention(Activate, MainWindow, CenterFrq)

                    Case opConnTL_l
                        Call DrawExtentionW(Activate, MainWindow, CenterFrq)

                    Case opConnTL_d
                        Call DrawExtentionP(Activate, MainWindow, CenterFrq)

                End Select

                ' The unqualified Tmp is this class's field, so each point's result survives the
                ' next InitTmp overwriting the scratch array.
                Tmp(frq) = Mr_Smith_common.Tmp(1)
            Next
        End With


    End Sub
    '容量単位のカウンターを刻む
    Friend Sub SetCountLC(ByRef ValueText As String, ByRef ScrollCount As Integer)

        ' Turns the text into an E12 count and clamps it to 0..180. The text is rewritten from the
        ' clamped count only when clamping happened, so in-range text stays exactly as typed. For
        ' example, 1e-16 gives count -12, which is clamped to 0 and rewritten as GMK of 1e-15.
        Dim Util1 As New UTL1
        ScrollCount = SetCountE12LC(Util1.KMG(ValueText))
        Dim LCvalue As Double
        Dim Over As Boolean
        CheckCount(ScrollCount, 180, 0, Over)
        If Over Then
            GenelateLCValue(ScrollCount, LCvalue)
            ValueText = Util1.GMK(LCvalue)

        End If

    End Sub
    '抵抗表示単位のカウンターを刻む
    Friend Sub SetCountR(ByRef ValueText As String, ByRef ScrollCount As Integer)

        ' Same as SetCountLC with the resistance mapping, so the clamped range 0..180 spans 1e-6
        ' up to 1e9.
        Dim Util1 As New UTL1
        ScrollCount = SetCountE12R(Util1.KMG(ValueText))
        Dim Over As Boolean
        CheckCount(ScrollCount, 180, 0, Over)
        Dim Rvalue As Double
        If Over Then
            GenelateRValue(ScrollCount, Rvalue)
            ValueText = Util1.GMK(Rvalue)
        End If
    End Sub
    ''' <summary>
    ''' 伝送線路の長さを刻みます(単位は[m])
    ''' </summary>
    ''' <param name="ValueText"></param>
    ''' <param name="ScrollCount"></param>
    Friend Sub SetCountLn(ByRef ValueText As String, ByRef ScrollCount As Double)

        Dim Util1 As New UTL1
        ' ScrollCount is the length divided by the step from CounterConst(False), clamped to
        ' 0..10000; the Integer conversion inside CheckCount rounds it to a whole count.
        ScrollCount = Util1.KMG(ValueText) / CounterConst(False)
        Dim Over As Boolean
        CheckCount(ScrollCount, 10000, 0, Over)
        If Over Then
            ValueText = Util1.GMK(ScrollCount * CounterConst(False))
        End If
    End Sub

    ''' <summary>
    ''' 伝送線路の長さを刻みます(単位は[deg])
    ''' </summary>
    ''' <param name="ValueText"></param>
    ''' <param name="ScrollCount"></param>
    Friend Sub SetCountLnp(ByRef ValueText As String, ByRef ScrollCount As Double)

        Dim Util1 As New UTL1
        ' With the one-degree step, a text of 200 becomes 200 counts, which is clamped to 180, and
        ' the text is rewritten from 180.
        ScrollCount = Util1.KMG(ValueText) / CounterConst(False)
        Dim Over As Boolean
        CheckCount(ScrollCount, 180, -180, Over)
        If Over Then
            ValueText = Util1.GMK(ScrollCount * CounterConst(False))
        End If
    End Sub

    ''' <summary>
    ''' 伝送線路の長さを刻みます(波長単位)
    ''' </summary>
    ''' <param name="ValueText"></param>
    ''' <param name="ScrollCount"></param>
    Friend Sub SetCountLnw(ByRef ValueText As String, ByRef ScrollCount As Double)

        Dim Util1 As New UTL1
        ' With the 1/200 step, a text of 1.5 becomes 300 counts, which is clamped to 200, and the
        ' text is rewritten from 200 times 1/200, one wavelength.
        ScrollCount = Util1.KMG(ValueText) / CounterConst(False)
        Dim Over As Boolean
        CheckCount(ScrollCount, 200, 0, Over)
        If Over Then
            ValueText = Util1.GMK(ScrollCount * CounterConst(False))
        End If
    End Sub

    '抵抗表示単位のカウンターを刻む
    Friend Sub SetCountSTD2(ByRef ValueText As String, ByRef ScrollCount As Integer)

        Dim Util1 As UTL1 = New UTL1
        Dim Over As Boolean
        Dim tmp2 As Double

        ' Uses the impedance step CounterConst(True). The quotient is rounded into the Integer
        ' Count before the 0..1000 clamp. With Zo.Re of 50 and opSerialX, a text of 6000 gives
        ' 1200, which is clamped to 1000 and rewritten from 5000.
        tmp2 = Util1.KMG(ValueText) / CounterConst(True)
        Dim Count As Integer = tmp2
        CheckCount(Count, 1000, 0, Over)
        tmp2 = Count
        If Over Then
            ValueText = Util1.GMK(tmp2 * CounterConst(True))
        End If
        ScrollCount = tmp2
    End Sub

    '抵抗表示単位のカウンターを刻む
    Friend Sub SetCountSTD(ByRef ValueText As String, ByRef ScrollCount As Integer)

        Dim Util1 As UTL1 = New UTL1
        Dim Over As Boolean

        ' Same as SetCountSTD2 but with the range -10000..10000, so negative values keep their
        ' sign; the Double quotient is rounded when assigned to the Integer ScrollCount.
        ScrollCount = Util1.KMG(ValueText) / CounterConst(True)
        CheckCount(ScrollCount, 10000, -10000, Over)
        If Over Then
            ValueText = Util1.GMK(ScrollCount * CounterConst(True))
        End If
    End Sub


    ''' <summary>
    ''' Maps a mantissa to the index of the smallest E12 value not below it: 1 or less gives 0, 4.7
    ''' gives 8, and anything above 8.2 gives 12, which the callers turn into the first step of the
    ''' next decade.
    ''' </summary>
    Private Function SetCountE12(Value As Double) As Integer
        If Value <= 1 Then
            SetCountE12 = 0
        ElseIf 1 < Value And Value <= 1.2 Then
            SetCountE12 = 1
        ElseIf 1.2 < Value And Value <= 1.5 Then
            SetCountE12 = 2
        ElseIf 1.5 < Value And Value <= 1.8 Then
            SetCountE12 = 3
        ElseIf 1.8 < Value And Value <= 2.2 Then
            SetCountE12 = 4
        ElseIf 2.2 < Value And Value <= 2.7 Then
            SetCountE12 = 5
        ElseIf 2.7 < Value And Value <= 3.3 Then
            SetCountE12 = 6
        ElseIf 3.3 < Value And Value <= 3.9 Then
            SetCountE12 = 7
        ElseIf 3.9 < Value And Value <= 4.7 Then
            SetCountE12 = 8
        ElseIf 4.7 < Value And Value <= 5.6 Then
            SetCountE12 = 9
        ElseIf 5.6 < Value And Value <= 6.8 Then
            SetCountE12 = 10
        ElseIf 6.8 < Value And Value <= 8.2 Then
            SetCountE12 = 11
        Else
            SetCountE12 = 12
        End If

    End Function

    ''' <summary>
    ''' 容量単位を丸めてE系列の個数を得る
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    Private Function SetCountE12LC(Value As Double) As Integer
        Dim Util1 As New UTL1
        Dim KetaLC As Double
        Dim Tmp As Double
        ' Zero and negative values have no logarithm, so they are given count 1 directly.
        If Value <= 0 Then
            SetCountE12LC = 1
        Else
            ' KetaLC is the decade, log10 less 0.5 rounded, and the count is twelve per decade
            ' from 10^-15 plus the E12 index of the remainder. For 4.7e-12 the decade is -12 and
            ' the remainder 4.7 gives 8, so (-12+15)*12+8 = 44, which GenelateLCValue turns back
            ' into 4.7e-12. A value of 9e-12 gives index 12 and count 48, rounding up to 1e-11.
            KetaLC = Math.Round(Util1.Log10(Value) - 0.5)
            Tmp = Value / (10 ^ KetaLC)
            SetCountE12LC = CInt((KetaLC + 15) * 12) + SetCountE12(Tmp)

        End If

    End Function

    ''' <summary>
    ''' 抵抗単位を丸めてE系列の個数を得る
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    Private Function SetCountE12R(Value As Double) As Integer
        Dim Util1 As New UTL1
        Dim KetaLC As Double
        Dim Tmp As Double
        ' As for capacitance, zero and negative values are given count 1 directly.
        If Value <= 0 Then
            SetCountE12R = 1
        Else
            ' Counts start at 10^-6 here: 47 has decade 1 and remainder 4.7, so (1+6)*12+8 = 92,
            ' which GenelateRValue maps back to 47.
            KetaLC = Math.Round(Util1.Log10(Value) - 0.5)
            Tmp = Value / (10 ^ KetaLC)
            SetCountE12R = CInt((KetaLC + 6) * 12) + SetCountE12(Tmp)
        End If

    End Function
#End Region


End Class
