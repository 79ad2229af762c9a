''' <summary>
''' Holds the program's Smith-chart state in Shared fields: screen and chart objects, scales, system
''' settings, the reference impedance Zo, the marker and cursor tables and the menu-enable flags. It
''' also defines the integer codes for marker types, chart types, operations and cursors. The
''' instance methods convert between impedance, admittance, reflection coefficient Γ, SWR and polar
''' form relative to Zo, and build marker display text. All state is Shared, so the throwaway New
''' Mr_Smith_common instances that callers create all see the same values. SetGeneralParametars must
''' run first, because Rtheta, XY, ConnectLine, Xc_Bl and Xl_Bc read Gen.Pie, Gen.Rad or Gen.Deg.
''' SaveParametar and LoadParametar persist the settings in one fixed field order, and
''' SetDefaultParametars fills the same fields with built-in values.
''' </summary>
Public Class Mr_Smith_common

    Friend Shared SmithChart As PictureBox
    Friend Shared Chart As ChartScreen
    Friend Shared Scrn As ChartScreen

    Friend Shared Scale As ChartScale
    Friend Shared PrintScale As ChartScale

    Friend Shared WindowsStateValue As Boolean
    Friend Shared Sys As ChartSystem


    Friend Shared MenuKey As Integer

    Friend Const keyNon As Integer = 0
    Friend Const keyF As Integer = 1
    Friend Const keyM As Integer = 2
    Friend Const keyR As Integer = 3
    Friend Const keyC As Integer = 4
    Friend Const keyW As Integer = 5
    Friend Const keyT As Integer = 6
    Friend Const keyH As Integer = 7
    Friend Const keyD As Integer = 8

    Friend Shared Zo As COMPLEX
    ''' <summary>
    ''' Three scale values. SetDefaultParametars sets them to 1/3, 1 and 3, and they are saved and
    ''' loaded as one record.
    ''' </summary>
    Friend Shared SCL() As Double = New Double(2) {}

    Friend Shared Active_frq As Short

    Friend Shared JobName As String = "new"
    Friend Shared Gen As constants
    Friend Shared Enable As MenuEnable

    ''' <summary>
    ''' Marker type codes, matched against Marker.Tp and against the TP argument of GenMkrDispTxt.
    ''' Note that mkS is 2 and mkG is 3.
    ''' </summary>
    Friend Const mkZ As Integer = 0
    Friend Const mkY As Integer = 1
    Friend Const mkS As Integer = 2
    Friend Const mkG As Integer = 3
    Friend Const mkW As Integer = 4
    ''' <summary>
    ''' This second set reuses the values 0–6, which overlap the mk codes above, so the two sets
    ''' must not be tested in the same Select Case.
    ''' </summary>
    Friend Const mkZ_Real As Integer = 0
    Friend Const mkY_Real As Integer = 1
    Friend Const mkZ_Norm As Integer = 2
    Friend Const mkY_Norm As Integer = 3
    Friend Const mkR_ReIm As Integer = 4
    Friend Const mkR_MgPh As Integer = 5
    Friend Const mkR_SWph As Integer = 6
    ''' <summary>
    ''' Chart type codes matched against Sys.ChartType in InitMainMenuEnable.
    ''' </summary>
    Friend Const chZ As Integer = 0
    Friend Const chY As Integer = 1
    Friend Const chI As Integer = 2
    Friend Shared ParamRotate As ROTATE
    Friend Const opNop As Integer = 255

    ''' <summary>
    ''' opNew (0) in CsrRec(0).Operation marks an empty cursor table. Series codes run 1–5, parallel
    ''' codes 11–15, line codes 21–23 and the others start at 100.
    ''' </summary>
    Friend Const opNew As Short = 0
    Friend Const opSerialR As Integer = 1
    Friend Const opSerialL As Integer = 2
    Friend Const opSerialC As Integer = 3
    Friend Const opSerialX As Integer = 4
    Friend Const opSerialY As Integer = 5
    Friend Const opPararelR As Integer = 11
    Friend Const opPararelL As Integer = 12
    Friend Const opPararelC As Integer = 13
    Friend Const opPararelX As Integer = 14
    Friend Const opPararelZ As Integer = 15
    Friend Const opConnTL_m As Integer = 21
    Friend Const opConnTL_l As Integer = 22
    Friend Const opConnTL_d As Integer = 23
    Friend Const opMouse As Integer = 100
    Friend Const opRX As Integer = 101
    Friend Const opGB As Integer = 102
    Friend Const opMagPhase As Integer = 103

    Friend Const MaxMarker As Integer = 32
    Friend Shared MkrSave As Boolean = False
    Friend Shared Tmp(4) As COMPLEX

    Friend Shared MkrSetSts As MarkerSettingStatus
    ''' <summary>
    ''' The first index is the frequency index (Active_frq) and the second is the marker number
    ''' 0–31. SetDefaultParametars re-dimensions this array to Sys.Point rows.
    ''' </summary>
    Friend Shared Mkr(10, MaxMarker - 1) As Marker
    Friend Shared LastMarker As Integer
    Friend Shared ActiveMarker As Integer
    Friend Shared BUMkr(10) As Marker

    Friend Shared ModeSetMarker As String
    Friend Shared MkrMod As Boolean = False

    Friend Shared ActiveCursor As Integer
    Friend Shared LastCursor As Integer
    Friend Const MaxCursor As Integer = 128

    Friend Const CsrConstR As Integer = 1
    Friend Const CsrConstG As Integer = 2
    Friend Const CsrConstX As Integer = 3
    Friend Const CsrConstB As Integer = 4
    Friend Const CsrSWR As Integer = 5
    Friend Const CsrQ As Integer = 6
    Friend Const CsrConj As Integer = 7

    Friend Const CsrNF As Integer = 16
    Friend Const CsrGain As Integer = 17

    Friend Const CsrIpt As Integer = 21

    Friend Shared OptMenu As OptionMenu
    Friend Shared ALTkey As Boolean = False

    ''' <summary>
    ''' MaxCursor + 1 = 129 slots (0–128). This is why InitMainMenuEnable still allows adding a
    ''' cursor when LastCursor equals MaxCursor.
    ''' </summary>
    Friend Shared CsrRec(MaxCursor) As CursorStatus
    Friend Shared CsrTable(128, 129) As COMPLEX
    Friend Shared LastCsrTable As Integer = 0
    Friend Shared PrintPageCount As Integer = 0
    Friend Shared PrintLineCount As Integer = 0

    ''' <summary>
    ''' The members are Shared, so this structure holds one dialog position for the whole program
    ''' rather than one per value.
    ''' </summary>
    Friend Structure DialogPosition
        Friend Shared max As Boolean
        Friend Shared x As Integer
        Friend Shared y As Integer
    End Structure
    '
    Friend Shared frequency(11) As Double
    Friend Shared MaxPoint As Short = 1999
    ''' <summary>
    ''' Passed with the frequency to UTL2.beta in ConnectLine. It defaults to 1 and is persisted
    ''' with the other settings.
    ''' </summary>
    Friend Shared Ep As Double = 1

    Friend Shared Opening_Window_Ending_Flag As Boolean = False

    ''' <summary>
    ''' Empties the cursor table. Writing opNew into the first record is what makes
    ''' InitMainMenuEnable disable the cursor-erase items.
    ''' </summary>
    Friend Sub CircleTableInitialise()
        LastCursor = 0
        ActiveCursor = 0
        CsrRec(0).Operation = opNew
    End Sub
    ''' <summary>
    ''' The result has the form Zex = ZL·(Zs + j·ZL·t)/(ZL + j·Zs·t) with t = tan(βL): the input
    ''' impedance of a line of impedance ZL and length L terminated in Zs. Example: with Zs = 100,
    ''' ZL = 50 and a quarter-wave length, t = 1e9 and Zex ≈ 50·50/100 = 25.
    ''' </summary>
    Friend Sub ConnectLine(Zs As COMPLEX, ZL As COMPLEX, L As Double, frequency As Double, ByRef Zex As COMPLEX)

        Dim UTL2_0 As New UTL2
        Dim Zln1, Zln2, Zt1, Zt2, Zin, Zin2 As COMPLEX
        Dim Cal As New CalComp
        ' Zt1 holds j (0 + 1j) for the two products below. Zt2 is real, with its real part set to
        ' t.
        Zt1.Re = 0 : Zt1.Im = 1 : Zt2.Im = 0
        ' Ang is β·L in wavelengths (units of 2π). Only its fractional part decides the special
        ' cases below.
        Dim Ang As Double = UTL2_0.beta(frequency, Ep) * L / (2 * Gen.Pie)
        Dim Ang2 As Double = Ang - Int(Ang)
        ' An exact fractional part of 0.25 or 0.75, where Tan has its poles, uses ±1e9 for t
        ' instead of calling Tan.
        If Ang2 = 0.25 Then
            Zt2.Re = 1.0E+09
        ElseIf Ang2 = 0.75 Then
            Zt2.Re = -1.0E+09
        Else
            Zt2.Re = Math.Tan(UTL2_0.beta(frequency, Ep) * L)
        End If
        ' These steps build the numerator Zs + j·ZL·t in Zin.
        Zin2 = Cal.Cmpl(ZL, Zt2)
        Zln2 = Cal.Cmpl(Zt1, Zin2)
        Cal.Cadd(Zs, Zln2, Zin)
        ' These steps build the denominator ZL + j·Zs·t in Zin2. Zt1 is reused to hold the
        ' quotient before the final multiplication by ZL.
        Zin2 = Cal.Cmpl(Zs, Zt2)
        Zln1 = Cal.Cmpl(Zt1, Zin2)
        Cal.Cadd(ZL, Zln1, Zin2)
        Zt1 = Cal.Cdev(Zin, Zin2)
        Zex = Cal.Cmpl(ZL, Zt1)

    End Sub

    ''' <summary>
    ''' Splits Z into a real-part string, a sign string ("+j" or "-j") and the magnitude of the
    ''' imaginary part, so that callers can put them in any order. A NaN imaginary part matches
    ''' neither case, so j keeps the value it was passed.
    ''' </summary>
    Friend Sub dispZ(Z As COMPLEX, ByRef j As String, ByRef ZRe As String, ByRef ZIm As String)
        Dim UTL1_0 As New UTL1
        ZRe = UTL1_0.GMK(Z.Re)
        ZIm = UTL1_0.GMK(Math.Abs(Z.Im))
        Select Case Z.Im
            Case Is < 0.0
                j = "-j"
            Case Is >= 0.0
                j = "+j"
        End Select

    End Sub

    ''' <summary>
    ''' SWR = (1 + |Γ|)/(1 − |Γ|). For example, |Γ| = 0.5 gives 3. When |Γ| is within 1e-30 of 1 or
    ''' above it, 1e30 is returned instead of dividing by zero or giving a negative SWR.
    ''' </summary>
    Friend Function GammatoSWR(Gm As COMPLEX) As Double
        Dim CAl As New CalComp
        If (1.0 - CAl.CAbs(Gm)) <= 1.0E-30 Then
            GammatoSWR = 1.0E+30
        Else
            GammatoSWR = (1.0 + CAl.CAbs(Gm)) / (1.0 - CAl.CAbs(Gm))
        End If
    End Function

    ''' <summary>
    ''' Z = Zo·(1 + Γ)/(1 − Γ), built from Cadd, Csub and Cdev and then scaled by the shared Zo.
    ''' This is the inverse of ZtoGamma. For example, Γ = 1/3 with Zo = 50 gives R = 100 and X = 0.
    ''' </summary>
    Friend Sub GammatoZ(Gx As Double, Gy As Double, ByRef R As Double, ByRef X As Double)
        Dim cal As New CalComp
        Dim Gma, ZoGm, Zin, tmp1, tmp2 As COMPLEX
        tmp2.Re = Gx : tmp2.Im = Gy : tmp1.Re = 1 : tmp1.Im = 0
        cal.Cadd(tmp1, tmp2, ZoGm)
        cal.Csub(tmp1, tmp2, Gma)
        Zin = cal.Cdev(ZoGm, Gma)
        Zin = cal.Cmpl(Zo, Zin)
        R = Zin.Re : X = Zin.Im
    End Sub

    ''' <summary>
    ''' Formats the reflection coefficient Gm for the display type TP. dispZ's outputs are passed so
    ''' that Sdef receives the real part, Sre the sign and Sim the imaginary part, which makes the
    ''' concatenation read "real ±j imag unit". An unknown TP returns an empty string.
    ''' </summary>
    Friend Function GenMkrDispTxt(Gm As COMPLEX, TP As Integer) As String
        Dim utl1_0 As New UTL1
        Dim Mr As New Mr_Smith_common
        Dim Sdef As String = "", Sre As String = "", Sim As String = "", Spara As String = ""
        Dim Zre, Zim, Yre, Yim, theta As Double
        Dim Nz As COMPLEX
        Dim Gx As Double = Gm.Re, Gy As Double = Gm.Im
        Dim Zx As Integer = TP

        Select Case Zx
            Case mkZ
                Mr.GammatoZ(Gx, Gy, Zre, Zim)
                Nz.Re = Zre : Nz.Im = Zim
                Mr.dispZ(Nz, Sre, Sdef, Sim)
                Spara = "Ω"
            Case mkY
                Mr.GammatoZ(Gx, Gy, Zre, Zim)
                ' YtoZ takes the reciprocal of its input, so here it turns the impedance into the
                ' admittance.
                Mr.YtoZ(Zre, Zim, Yre, Yim)
                Nz.Re = Yre : Nz.Im = Yim
                Mr.dispZ(Nz, Sre, Sdef, Sim)
                Spara = "S"
            Case mkG
                Mr.dispZ(Gm, Sre, Sdef, Sim)
                Spara = "U"
            Case mkS
                Mr.Rtheta(Gx, Gy, Zre, theta)
                Sre = "U∠"
                Sdef = utl1_0.GMK(Zre)
                Sim = utl1_0.GMK(theta)
                Spara = "deg"
            ' Rtheta supplies the angle in degrees. Its magnitude is then replaced by the SWR from
            ' GammatoSWR.
            Case mkW
                Mr.Rtheta(Gx, Gy, Zre, theta)
                Zre = Mr.GammatoSWR(Gm)
                Sre = "U∠"
                Sdef = utl1_0.GMK(Zre)
                Sim = utl1_0.GMK(theta)
                Spara = "deg"
        End Select
        GenMkrDispTxt = Sdef & Sre & Sim & Spara

    End Function
    ''' <summary>
    ''' Reads the fields in exactly the order SaveParametar writes them, so the two methods must
    ''' change together. Any error, such as a missing file or a bad value, jumps to flgFALSE, which
    ''' returns False after closing file number 2. Fields read before the error keep their new
    ''' values and the rest keep their old ones.
    ''' </summary>
    Friend Function LoadParametar() As Boolean
        Dim tmp As Integer
        Dim tmpflg As Boolean = True
        On Error GoTo flgFALSE
        FileOpen(2, "Mr_Smith.ini", OpenMode.Input, OpenAccess.Read, OpenShare.LockRead)
        Input(2, Scrn.LocX)
        Input(2, Scrn.LocY)
        Input(2, Scrn.Width)
        Input(2, Scrn.Height)
        Input(2, Scrn.ChartWidth)
        Input(2, Scrn.ChartHeight)
        Input(2, Sys.ChartType)
        Input(2, SCL(0))
        Input(2, SCL(1))
        Input(2, SCL(2))
        Input(2, Zo.Re)
        Input(2, Zo.Im)
        Input(2, Sys.CenterFrq)
        Input(2, Sys.StartFrq)
        Input(2, Sys.StopFrq)
        Input(2, Sys.Point)
        Input(2, Active_frq)
        Input(2, Sys.FrqSweep)
        Input(2, Ep)
        Input(2, WindowsStateValue)
        ' Colours are stored as ARGB integers and rebuilt with Color.FromArgb.
        Input(2, tmp) : Plot_Graph.color21 = Color.FromArgb(tmp)
        Input(2, tmp) : Plot_Graph.color22 = Color.FromArgb(tmp)
        Input(2, tmp) : Plot_Graph.color31 = Color.FromArgb(tmp)
        Input(2, tmp) : Plot_Graph.color32 = Color.FromArgb(tmp)
        Input(2, tmp) : Plot_Graph.color41 = Color.FromArgb(tmp)
        Input(2, tmp) : Plot_Graph.color42 = Color.FromArgb(tmp)
        Input(2, tmp) : Plot_Graph.color43 = Color.FromArgb(tmp)
        Input(2, tmp) : Plot_Graph.color51 = Color.FromArgb(tmp)
Flg0:
        FileClose(2)

        On Error GoTo 0
        Return tmpflg
flgFALSE:
        tmpflg = False
        Resume Flg0

    End Function

    ''' <summary>
    ''' Returns the magnitude of X + jY and its angle in degrees, in the range −180 to 180, by
    ''' placing atan(|Y|/|X|) in the right quadrant. Example: X = −1 and Y = 1 give atan(1) = π/4,
    ''' then π − π/4 = 3π/4, which is 135°. The origin gives 0.
    ''' </summary>
    Friend Sub Rtheta(X As Double, Y As Double, ByRef R As Double, ByRef Theta As Double)
        Dim cal As New CalComp
        Dim ZoGm As COMPLEX
        ZoGm.Re = X : ZoGm.Im = Y
        R = cal.CAbs(ZoGm)

        Select Case X
            Case 0.0
                Select Case Y
                    Case 0.0
                        Theta = 0.0
                    Case > 0.0
                        Theta = Gen.Pie / 2.0
                    Case < 0.0
                        Theta = -Gen.Pie / 2.0
                End Select
            Case > 0.0
                Theta = Math.Atan(Math.Abs(Y) / Math.Abs(X))
                Select Case Y
                    Case >= 0.0
                        Theta *= 1
                    Case < 0.0
                        Theta *= -1.0
                End Select
            Case < 0.0
                Theta = Math.Atan(Math.Abs(Y) / Math.Abs(X))
                Select Case Y
                    Case >= 0.0
                        Theta = Gen.Pie - Theta
                    Case < 0.0
                        Theta = -Gen.Pie + Theta
                End Select
        End Select
        Theta = Theta * Gen.Deg
    End Sub


    ''' <summary>
    ''' Builds the text for marker i at the active frequency, prefixed with Str(i) and ": ". Str
    ''' puts a leading space before non-negative numbers. Here dispZ's sign lands in Spara, the real
    ''' part in Sre and the imaginary part in Sdex. An unchecked marker shows "-".
    ''' </summary>
    Friend Function GenMkrDisplayText(i As Integer) As String
        Dim Mr As New Mr_Smith_common
        Dim mks As New Mr_Smith_Marker
        Dim utl1_0 As New UTL1
        Dim cal As New CalComp
        Dim MkT As Marker
        Dim Z As COMPLEX
        Dim Sdex As String = ""
        Dim Sre As String = ""
        Dim Sim As String = ""
        Dim Spara As String = ""

        Dim x, y As Double
        MkT = mks.LoadMarker(Active_frq, i, opNop, x, y)
        If MkT.Check = True Then
            Z.Re = x : Z.Im = y

            Select Case MkT.Tp
                Case mkZ
                    ' Normalising divides an impedance by Zo but multiplies an admittance by Zo.
                    ' This is why the two cases call Cdev and Cmpl respectively.
                    If MkT.Norm = True Then Z = cal.Cdev(Z, Zo)
                    Mr.dispZ(Z, Spara, Sre, Sdex)
                    Sim = "Ω"

                Case mkY
                    If MkT.Norm = True Then Z = cal.Cmpl(Z, Zo)
                    Mr.dispZ(Z, Spara, Sre, Sdex)
                    Sim = "S"
                Case mkG
                    Mr.dispZ(Z, Spara, Sre, Sdex)
                    Sim = "U"
                Case Mr_Smith_common.mkS
                    ' Converts x to dB with 20·log10 and keeps the first six characters of Str.
                    ' For example, x = 0.5 gives about −6.0206, shown as "-6.020".
                    Sre = Left(Str(20.0 * utl1_0.Log10(x)), 6)
                    Sdex = Left(Str(y), 6)
                    Spara = "dB ∠"
                    Sim = "deg"
                Case mkW
                    Sre = Left(Str(x), 6)
                    Sdex = Left(Str(y), 6)
                    Spara = "U ∠"
                    Sim = "deg"
            End Select
        Else
            Sre = "   -   "
            Spara = ""
            Sdex = ""
            Sim = ""
        End If
        GenMkrDisplayText = Str(i) & ": " & Sre & Spara & Sdex & Sim

    End Function

    ''' <summary>
    ''' Produces the same fields as GenMkrDisplayText, without the index prefix. Each number is
    ''' passed through RightStr or LeftStr with a fixed width (8, 7 or 5), and the unit strings are
    ''' padded with spaces.
    ''' </summary>
    Friend Function GenMkrDisplayTextP(i As Integer) As String
        Dim Mr As New Mr_Smith_common
        Dim mks As New Mr_Smith_Marker
        Dim utl1_0 As New UTL1
        Dim cal As New CalComp
        Dim MkT As Marker
        Dim Z As COMPLEX
        Dim Sdex As String = ""
        Dim Sre As String = ""
        Dim Sim As String = ""
        Dim Spara As String = ""
        Dim x, y As Double

        MkT = mks.LoadMarker(Active_frq, i, opNop, x, y)

        If MkT.Check = True Then
            Z.Re = x : Z.Im = y
            Select Case MkT.Tp
                Case mkZ
                    If MkT.Norm = True Then Z = cal.Cdev(Z, Zo)
                    Mr.dispZ(Z, Spara, Sre, Sdex)
                    Sre = utl1_0.RightStr(Sre, 8)
                    Sdex = utl1_0.LeftStr(Sdex, 8)
                    Sim = "Ω"
                Case mkY
                    If MkT.Norm = True Then Z = cal.Cmpl(Z, Zo)
                    Mr.dispZ(Z, Spara, Sre, Sdex)
                    Sre = utl1_0.RightStr(Sre, 8) : Sdex = utl1_0.LeftStr(Sdex, 8)
                    Sim = "S "
                Case mkG
                    Mr.dispZ(Z, Spara, Sre, Sdex)
                    Sre = utl1_0.RightStr(Sre, 8) : Sdex = utl1_0.LeftStr(Sdex, 8)
                    Sim = "U "
                Case Mr_Smith_common.mkS
                    Sre = utl1_0.RightStr(Left(Str(20.0 * utl1_0.Log10(x)), 6), 7)
                    Sdex = utl1_0.LeftStr(Left(Str(y), 5), 5)
                    Spara = "dB ∠"
                    Sim = "deg"
                Case mkW
                    Sre = utl1_0.RightStr(Left(Str(x), 6), 7)
                    Sdex = utl1_0.LeftStr(Left(Str(y), 5), 5)
                    Spara = "U  ∠"
                    Sim = "deg"
            End Select
        Else
            Sre = "   -   "
            Spara = ""
            Sdex = ""
            Sim = ""
        End If
        GenMkrDisplayTextP = Sre & Spara & Sdex & Sim

    End Function

    ''' <summary>
    ''' Derives the menu flags from the data. Marker-dependent items need marker 0 at frequency
    ''' index 0 to be set. Adding a marker needs LastMarker below 32. Cursor erase needs CsrRec(0)
    ''' to hold something other than opNew.
    ''' </summary>
    Friend Sub InitMainMenuEnable()
        Dim Mkrst, Mkrset As Boolean
        Dim Csrst, Csrset As Boolean
        Mkrst = False
        Mkrset = False
        Csrst = False
        Csrset = False
        If Mkr(0, 0).Check = True Then Mkrst = True
        If LastMarker < Mr_Smith_common.MaxMarker Then Mkrset = True
        If LastCursor <= MaxCursor Then Csrset = True
        If CsrRec(0).Operation <> opNew Then Csrst = True

        Enable.File.Open = True
        Enable.File.Preview = True
        Enable.File.Print = True
        Enable.File.Save = True
        Enable.File.SaveAs = True
        Enable.File.SetPage = True
        Enable.File.ImportMkr = Mkrset
        Enable.File.ImportCsr = Csrset
        Enable.Marker.Impedance = Mkrset
        Enable.Marker.Addmitance = Mkrset
        Enable.Marker.Refrection = Mkrset
        Enable.Marker.EraseMkr = Mkrst
        Enable.Marker.EditMkr = Mkrst
        Enable.Rotate.Serial = Mkrst
        Enable.Rotate.Pararel = Mkrst
        Enable.Rotate.Complex = Mkrst
        Enable.Rotate.Line = Mkrst
        Enable.Circle.ConstR = Mkrst
        Enable.Circle.ConstG = Mkrst
        Enable.Circle.ConstX = Mkrst
        Enable.Circle.ConstB = Mkrst
        Enable.Circle.Conjugate = Mkrst
        Enable.Circle.ConstSWR = Mkrst
        ' Each erase flag is ANDed with its previous value, so this method can only turn it off.
        ' Turning it back on must happen elsewhere.
        Enable.Circle.EraseCsr.EraseR = Enable.Circle.EraseCsr.EraseR And Csrst
        Enable.Circle.EraseCsr.EraseX = Enable.Circle.EraseCsr.EraseX And Csrst
        Enable.Circle.EraseCsr.EraseG = Enable.Circle.EraseCsr.EraseG And Csrst
        Enable.Circle.EraseCsr.EraseB = Enable.Circle.EraseCsr.EraseB And Csrst
        Enable.Circle.EraseCsr.EraseConj = Enable.Circle.EraseCsr.EraseConj And Csrst
        Enable.Circle.EraseCsr.EraseSWR = Enable.Circle.EraseCsr.EraseSWR And Csrst
        ' A ChartType outside 0–2 leaves all three chart flags as they were.
        Select Case Sys.ChartType
            Case chZ
                Enable.Chart.Zchart = True
                Enable.Chart.Ychart = False
                Enable.Chart.Ichart = False
            Case chY
                Enable.Chart.Zchart = False
                Enable.Chart.Ychart = True
                Enable.Chart.Ichart = False
            Case chI
                Enable.Chart.Zchart = False
                Enable.Chart.Ychart = False
                Enable.Chart.Ichart = True
        End Select
        Enable.Chart.SWRcursor.Draw = True
        ' The Q cursor is offered only when Zo is purely real.
        Enable.Chart.Qcursor.Draw = (Zo.Im = 0.0)
        Enable.Chart.SWRcursor.Ers = Enable.Chart.SWRcursor.Ers And Csrst
        Enable.Chart.Qcursor.Ers = Enable.Chart.Qcursor.Ers And Csrst
        Enable.Chart.ImpCursorErase = Enable.Chart.ImpCursorErase And Csrst
    End Sub

    ''' <summary>
    ''' Writes the settings as comma-separated values. Each WriteLine ends a record, and the field
    ''' order must match LoadParametar. OpenMode.Output replaces any existing file in the current
    ''' directory. Any error returns False after closing file number 2.
    ''' </summary>
    Public Function SaveParametar() As Boolean
        Dim tmpflg As Boolean = True
        On Error GoTo flgFALSE
        FileOpen(2, "Mr_Smith.ini", OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite)
        'Save Default Parametar
        Write(2, Scrn.LocX)
        Write(2, Scrn.LocY)
        Write(2, Scrn.Width)
        Write(2, Scrn.Height)
        Write(2, Scrn.ChartWidth)
        WriteLine(2, Scrn.ChartHeight)
        WriteLine(2, Sys.ChartType)
        Write(2, SCL(0))
        Write(2, SCL(1))
        WriteLine(2, SCL(2))
        Write(2, Zo.Re)
        WriteLine(2, Zo.Im)
        Write(2, Sys.CenterFrq)
        Write(2, Sys.StartFrq)
        Write(2, Sys.StopFrq)
        Write(2, Sys.Point)
        Write(2, Active_frq)
        WriteLine(2, Sys.FrqSweep)
        WriteLine(2, Ep)
        WriteLine(2, WindowsStateValue)
        Write(2, Plot_Graph.color21.ToArgb)
        Write(2, Plot_Graph.color22.ToArgb)
        Write(2, Plot_Graph.color31.ToArgb)
        Write(2, Plot_Graph.color32.ToArgb)
        Write(2, Plot_Graph.color41.ToArgb)
        Write(2, Plot_Graph.color42.ToArgb)
        Write(2, Plot_Graph.color43.ToArgb)
        WriteLine(2, Plot_Graph.color51.ToArgb)

Flg0:
        FileClose(2)

        On Error GoTo 0
        Return tmpflg

flgFALSE:
        tmpflg = False
        Resume Flg0
    End Function
    ''' <summary>
    ''' The chart area is derived from the window size: 640 − 199 = 441 wide and 468 − 55 = 413
    ''' high.
    ''' </summary>
    Friend Sub SetDefaultParametars()
        Scrn.LocX = -1
        Scrn.LocY = 0
        Scrn.Width = 640
        Scrn.Height = 468
        Scrn.ChartWidth = Scrn.Width - 199
        Scrn.ChartHeight = Scrn.Height - 55
        Sys.ChartType = chZ
        SCL(0) = 0.333333333333333
        SCL(1) = 1.0
        SCL(2) = 3.0

        Zo.Re = 50
        Zo.Im = 0.0

        Sys.CenterFrq = 1.0E+09
        Sys.StartFrq = 0.5E+09
        Sys.StopFrq = 1.5E+09

        ' opPararelR has the value 11, so Sys.Point becomes 11. The ReDim below then gives Mkr 11
        ' frequency rows (0–10), the same shape as its declaration.
        Sys.Point = Mr_Smith_common.opPararelR
        Active_frq = 0
        Sys.FrqSweep = False
        Ep = 1.0
        WindowsStateValue = False
        Plot_Graph.color21 = Color.Green
        Plot_Graph.color22 = Color.DarkOrange
        Plot_Graph.color31 = Color.Gray
        Plot_Graph.color32 = Color.Gray
        Plot_Graph.color41 = Color.DarkBlue
        Plot_Graph.color42 = Color.DarkBlue
        Plot_Graph.color43 = Color.DarkBlue
        Plot_Graph.color51 = Color.Black

        ' ReDim without Preserve discards every marker, so this call also clears all marker data.
        ReDim Mkr(Sys.Point - 1, MaxMarker - 1)
    End Sub
    ''' <summary>
    ''' Must run before any conversion that uses Gen. Rad converts degrees to radians and Deg
    ''' converts radians to degrees.
    ''' </summary>
    Friend Sub SetGeneralParametars()
        Gen.Pie = 3.14159265354
        Gen.c = MathConst.c
        Gen.Rad = Gen.Pie / 180.0
        Gen.Deg = 180.0 / Gen.Pie
    End Sub

    ''' <summary>
    ''' Γ = (S − 1)/(S + 1), the magnitude inverse of GammatoSWR. For example, S = 3 gives 0.5.
    ''' </summary>
    Friend Function SWRtoGamma(VSWR As Double) As Double

        SWRtoGamma = -((1.0 - VSWR) / (1.0 + VSWR))

    End Function

    ''' <summary>
    ''' Returns −1/(2πfc). For example, f = 1e9 and c = 1e-12 give about −159.15.
    ''' </summary>
    Public Function Xc_Bl(f As Double, c As Double) As Double
        Dim temp As Double
        ' A zero frequency or capacitance is treated as an open circuit, giving a reactance of −∞
        ' represented by -1e99.
        If f * c = 0.0 Then
            Xc_Bl = -1.0E+99
        Else
            temp = 2.0 * Gen.Pie * f * c
            Xc_Bl = -(1.0 / temp)
        End If
    End Function

    ''' <summary>
    ''' Returns 2πfL. For example, f = 1e9 and L = 10e-9 give about 62.83.
    ''' </summary>
    Public Function Xl_Bc(f As Double, L As Double) As Double

        Xl_Bc = 2.0 * Gen.Pie * f * L

    End Function

    ''' <summary>
    ''' Polar to rectangular, the inverse of Rtheta. Theta is in degrees.
    ''' </summary>
    Friend Sub XY(R As Double, Theta As Double, ByRef X As Double, ByRef Y As Double)
        Dim th As Double
        th = Theta * Gen.Rad
        X = R * Math.Cos(th)
        Y = R * Math.Sin(th)
    End Sub

    ''' <summary>
    ''' Returns the reciprocal of G + jB computed by Cinv. Because 1/Y = Z and 1/Z = Y, callers use
    ''' it in both directions.
    ''' </summary>
    Friend Sub YtoZ(G As Double, B As Double, ByRef R As Double, ByRef X As Double)

        Dim tmp, Yin As COMPLEX

        Dim cal As New CalComp
        tmp.Re = G : tmp.Im = B

        cal.Cinv(tmp, Yin)
        R = Yin.Re : X = Yin.Im
    End Sub

    ''' <summary>
    ''' Γ = (Z − Zo)/(Z + Zo) against the shared Zo. For example, Z = 100 with Zo = 50 gives Γ =
    ''' 1/3.
    ''' </summary>
    Friend Sub ZtoGamma(R As Double, X As Double, ByRef Gx As Double, ByRef Gy As Double)
        Dim cal As New CalComp
        Dim Ztmp, tmp1, tmp2, Gm As COMPLEX
        Ztmp.Re = R : Ztmp.Im = X
        cal.Csub(Ztmp, Zo, tmp1)
        cal.Cadd(Ztmp, Zo, tmp2)
        Gm = cal.Cdev(tmp1, tmp2)
        Gx = Gm.Re : Gy = Gm.Im
    End Sub

    ''' <summary>
    ''' Mirrors value about the midpoint of min–max. For example, min = 0, max = 100 and value = 30
    ''' give 70. The "/" is floating division rounded when stored in an Integer, so min = 0 and max
    ''' = 5 give mdl = 2 (2.5 rounds to even).
    ''' </summary>
    Friend Function InvScroll(value As Integer, max As Integer, min As Integer) As Integer

        Dim mdl As Integer

        mdl = min + (max - min) / 2
        InvScroll = mdl - (value - mdl)

    End Function

    '
End Class
