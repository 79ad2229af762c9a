''' <summary>
''' Draws Smith-chart grids, traces and markers straight onto a PictureBox, working in chart
''' coordinates where the outer circle has radius 1 and mapping them to pixels through the shared
''' Mr_Smith_common.Scale centre (Xo, Yo) and radius. Curves given as impedance or admittance are
''' sampled in equal steps, and each pair of neighbouring samples goes to LINEZ, which converts both
''' ends with ZtoGamma and joins them with a straight chord, so the step count sets how smooth a
''' curve looks. Ysmith and Zsmith build whole grids from circles plus plotG or plotR arcs, while
''' plotGM, plotGMT, plotGMX and markNO place point symbols and labels. Integer colour codes become
''' pens through Gen_Pen_Data and the shared colour fields. Every drawing goes through
''' CreateGraphics, so it is not kept when the control repaints.
''' </summary>
Class Plot_Graph
    ''' <summary>
    ''' Palette read by Gen_Pen_Data, one field per colour code. The fields are Shared and writable,
    ''' so changing one alters the colour of every pen made afterwards in any instance.
    ''' </summary>
    Friend Shared color0 As System.Drawing.Color = System.Drawing.Color.Black
    Friend Shared color1 As System.Drawing.Color = System.Drawing.Color.DarkBlue
    Friend Shared color2 As System.Drawing.Color = System.Drawing.Color.DarkGreen
    Friend Shared color3 As System.Drawing.Color = System.Drawing.Color.DarkCyan
    Friend Shared color4 As System.Drawing.Color = System.Drawing.Color.DarkRed
    Friend Shared color5 As System.Drawing.Color = System.Drawing.Color.DarkMagenta
    Friend Shared color6 As System.Drawing.Color = System.Drawing.Color.Yellow
    Friend Shared color7 As System.Drawing.Color = System.Drawing.Color.LightGray
    Friend Shared color8 As System.Drawing.Color = System.Drawing.Color.Gray
    Friend Shared color9 As System.Drawing.Color = System.Drawing.Color.Blue
    Friend Shared color10 As System.Drawing.Color = System.Drawing.Color.Green
    Friend Shared color11 As System.Drawing.Color = System.Drawing.Color.Cyan
    Friend Shared color12 As System.Drawing.Color = System.Drawing.Color.Red
    Friend Shared color13 As System.Drawing.Color = System.Drawing.Color.Magenta
    Friend Shared color14 As System.Drawing.Color = System.Drawing.Color.Yellow
    Friend Shared color15 As System.Drawing.Color = System.Drawing.Color.White
    Friend Shared color16 As System.Drawing.Color = System.Drawing.Color.Black
    Friend Shared color21 As System.Drawing.Color = System.Drawing.Color.Green
    Friend Shared color22 As System.Drawing.Color = System.Drawing.Color.DarkRed
    Friend Shared color31 As System.Drawing.Color = System.Drawing.Color.DarkKhaki
    Friend Shared color32 As System.Drawing.Color = System.Drawing.Color.DarkKhaki
    Friend Shared color41 As System.Drawing.Color = System.Drawing.Color.DarkBlue
    Friend Shared color42 As System.Drawing.Color = System.Drawing.Color.DarkBlue
    Friend Shared color43 As System.Drawing.Color = System.Drawing.Color.DarkBlue
    Friend Shared color51 As System.Drawing.Color = System.Drawing.Color.Black
    Friend Shared color52 As System.Drawing.Color = System.Drawing.Color.Gray
    'Color add type color_type
    '        green                Smith grid color at 50 ohm line
    '        dark blue            admittance grid color
    '        Dark Khaki           Smith grid color at characteristic impedance line
    '        Gray                 Z grid color

    Friend Function Gen_Pen_Data(ByVal c As Integer, ByVal w As Integer) As System.Drawing.Pen
        ' Codes 0 to 15, 21, 22, 31, 32, 41 to 43, 51 and 52 each pick their own field; any other
        ' code, such as 16 or 99, falls to Case Else and gets color16. The width w is used as
        ' given. A new Pen is returned on each call, and the caller must dispose it.
        Dim col As Integer = c
        Select Case col
            Case 0
                Gen_Pen_Data = New System.Drawing.Pen(color0, w)
            Case 1
                Gen_Pen_Data = New System.Drawing.Pen(color1, w)
            Case 2
                Gen_Pen_Data = New System.Drawing.Pen(color2, w)
            Case 3
                Gen_Pen_Data = New System.Drawing.Pen(color3, w)
            Case 4
                Gen_Pen_Data = New System.Drawing.Pen(color4, w)
            Case 5
                Gen_Pen_Data = New System.Drawing.Pen(color5, w)
            Case 6
                Gen_Pen_Data = New System.Drawing.Pen(color6, w)
            Case 7
                Gen_Pen_Data = New System.Drawing.Pen(color7, w)
            Case 8
                Gen_Pen_Data = New System.Drawing.Pen(color8, w)
            Case 9
                Gen_Pen_Data = New System.Drawing.Pen(color9, w)
            Case 10
                Gen_Pen_Data = New System.Drawing.Pen(color10, w)
            Case 11
                Gen_Pen_Data = New System.Drawing.Pen(color11, w)
            Case 12
                Gen_Pen_Data = New System.Drawing.Pen(color12, w)
            Case 13
                Gen_Pen_Data = New System.Drawing.Pen(color13, w)
            Case 14
                Gen_Pen_Data = New System.Drawing.Pen(color14, w)
            Case 15
                Gen_Pen_Data = New System.Drawing.Pen(color15, w)
            Case 21
                Gen_Pen_Data = New System.Drawing.Pen(color21, w)
            Case 22
                Gen_Pen_Data = New System.Drawing.Pen(color22, w)
            Case 31
                Gen_Pen_Data = New System.Drawing.Pen(color31, w)
            Case 32
                Gen_Pen_Data = New System.Drawing.Pen(color32, w)
            Case 41
                Gen_Pen_Data = New System.Drawing.Pen(color41, w)
            Case 42
                Gen_Pen_Data = New System.Drawing.Pen(color42, w)
            Case 43
                Gen_Pen_Data = New System.Drawing.Pen(color43, w)
            Case 51
                Gen_Pen_Data = New System.Drawing.Pen(color51, w)
            Case 52
                Gen_Pen_Data = New System.Drawing.Pen(color52, w)
            Case Else
                Gen_Pen_Data = New System.Drawing.Pen(color16, w)
        End Select
    End Function
    Friend Sub Draw_Circle(ByRef MainWindow As PictureBox, ByVal xo As Double, ByVal yo As Double, ByVal r As Double, ByVal c As System.Drawing.Pen)

        Dim MyCurve As System.Drawing.Graphics 'Graphicsオブジェクト
        Dim x1, y1, x2, y2 As Single
        MyCurve = MainWindow.CreateGraphics() 'PictureBoxコントロールのGraphicsオブジェクトを作成

        ' Turns the radius from chart units into pixels first, because the bounding box below is
        ' built in pixels.
        r = CSng(r * Mr_Smith_common.Scale.radius)
        ' DrawEllipse takes the top-left corner of the bounding square, so the radius is
        ' subtracted from the pixel centre. For example, with Xo = Yo = 200, scale radius 100,
        ' centre (0.5, 0) and r = 0.5: r becomes 50, x1 = 200 + 50 − 50 = 200, y1 = 200 − (0 + 50)
        ' = 150, and the square is 100 pixels wide.
        x1 = Mr_Smith_common.Scale.Xo + xo * Mr_Smith_common.Scale.radius - r
        ' Chart y grows upward but screen y grows downward, so the centre's y is subtracted from
        ' Yo, and r is added before that subtraction to reach the top edge.
        y1 = Mr_Smith_common.Scale.Yo - (yo * Mr_Smith_common.Scale.radius + r)
        x2 = 2 * r
        y2 = 2 * r

        MyCurve.DrawEllipse(c, x1, y1, x2, y2)
        MyCurve.Dispose()

    End Sub
    Friend Sub Draw_line(ByRef MainWindow As PictureBox, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal c As System.Drawing.Pen)

        Dim MyCurve As System.Drawing.Graphics  'Graphicsオブジェクト
        Dim sx, sy, dx, dy As Single

        MyCurve = MainWindow.CreateGraphics()   'PictureBoxコントロールのGraphicsオブジェクトを作成
        ' Uses the same mapping as Draw_Circle, pixel = Xo + x·radius and Yo − y·radius. With Xo =
        ' Yo = 200 and radius 150, the chart point (0.5, 0.5) lands at pixel (275, 125).
        sx = Mr_Smith_common.Scale.Xo + x1 * Mr_Smith_common.Scale.radius
        sy = Mr_Smith_common.Scale.Yo - y1 * Mr_Smith_common.Scale.radius
        dx = Mr_Smith_common.Scale.Xo + x2 * Mr_Smith_common.Scale.radius
        dy = Mr_Smith_common.Scale.Yo - y2 * Mr_Smith_common.Scale.radius
        MyCurve.DrawLine(c, sx, sy, dx, dy)   'MyGraphics1にLineを描画
        MyCurve.Dispose()

    End Sub
    Friend Sub Ysmith(ByRef MainWindow As PictureBox, ByVal c As Integer)
        Dim r, x, r1, x1 As Double
        Dim MyCurve As System.Drawing.Graphics 'Graphicsオブジェクト
        Dim xl, yl As Double
        Dim SclIndex, GridIndex As Integer
        Dim c1 As System.Drawing.Pen
        ' Width-1 pen for the grid circles. The outer rim is drawn later with a separate width-3
        ' pen.
        c1 = Gen_Pen_Data(c, 1)
        MyCurve = MainWindow.CreateGraphics()  'PictureBoxコントロールのGraphicsオブジェクトを作成
        ' Saves the shared Zo before forcing it to 1 + j0 while the grid is drawn, then restores
        ' it at the end. The grid is therefore always laid out for a reference of 1, whatever the
        ' user has set.
        xl = Mr_Smith_common.Zo.Re
        yl = Mr_Smith_common.Zo.Im
        Mr_Smith_common.Zo.Re = 1       'Y表示の下では正規化はしていない
        Mr_Smith_common.Zo.Im = 0
        ' Loops over SCL entries 0 to 2, so SCL must hold at least three values. Each value gives
        ' one circle and one pair of ± arcs.
        For SclIndex = 0 To 2
            r1 = Mr_Smith_common.SCL(SclIndex)
            For GridIndex = 0 To 2
                Select Case GridIndex
                    Case 0
                        ' The circle has centre −r1/(r1+1) and radius 1/(r1+1), so its left edge
                        ' is always at −1. For r1 = 1 the centre is −0.5 and the radius is 0.5, so
                        ' the circle spans −1 to 0.
                        x = -r1 / (r1 + 1)
                        x1 = 0
                        r = 1 / (r1 + 1)
                        Draw_Circle(MainWindow, x, x1, r, c1)
                    Case 1
                        ' Draws the arc of fixed susceptance +r1 by sweeping G over 0.01–1, 1–4,
                        ' 4–10 and 10–100. The first span uses 20 steps and the wider ones 10, so
                        ' steps run 0.0495, 0.3, 0.6 and 9 units of G.
                        plotG(MainWindow, 0.01, 1, r1, 20, c, 1)
                        plotG(MainWindow, 1, 4, r1, 10, c, 1)
                        plotG(MainWindow, 4, 10, r1, 10, c, 1)
                        plotG(MainWindow, 10, 100, r1, 10, c, 1)
                    Case 2
                        ' Repeats the same sweep with −r1 to draw the mirror arc below the real
                        ' axis.
                        plotG(MainWindow, 0.01, 1, -r1, 20, c, 1)
                        plotG(MainWindow, 1, 4, -r1, 10, c, 1)
                        plotG(MainWindow, 4, 10, -r1, 10, c, 1)
                        plotG(MainWindow, 10, 100, -r1, 10, c, 1)


                End Select
                Draw_Circle(MainWindow, x, x1, r, c1)
            Next


        Next

        c1 = Gen_Pen_Data(c, 3)
        ' Draws the unit rim with a width-3 pen and the real axis from −1 to 1 with a width-1 pen.
        ' These are drawn after the loop so they lie on top of the grid.
        Draw_Circle(MainWindow, 0, 0, 1, c1)
        c1 = Gen_Pen_Data(c, 1)
        Draw_line(MainWindow, -1, 0, 1, 0, c1)
        Mr_Smith_common.Zo.Re = xl
        Mr_Smith_common.Zo.Im = yl
    End Sub
    Friend Sub Zsmith(ByRef MainWindow As PictureBox, ByVal c As Integer)
        Dim r, x, r1, x1 As Double
        Dim MyCurve As System.Drawing.Graphics 'Graphicsオブジェクト
        Dim xl, yl As Double
        Dim SclIndex, GridIndex As Integer
        Dim c1 As System.Drawing.Pen
        c1 = Gen_Pen_Data(c, 1)
        MyCurve = MainWindow.CreateGraphics()  'PictureBoxコントロールのGraphicsオブジェクトを作成
        xl = Mr_Smith_common.Zo.Re
        yl = Mr_Smith_common.Zo.Im
        Mr_Smith_common.Zo.Re = 1
        Mr_Smith_common.Zo.Im = 0
        For SclIndex = 0 To 2
            r1 = Mr_Smith_common.SCL(SclIndex)
            For GridIndex = 0 To 2
                Select Case GridIndex
                    Case 0
                        ' This circle is the mirror of the Ysmith one. Its centre is r1/(r1+1) and
                        ' its radius 1/(r1+1), so its right edge is always at +1. For r1 = 3 the
                        ' centre is 0.75 and the radius 0.25.
                        x = r1 / (r1 + 1)
                        x1 = 0
                        r = 1 / (r1 + 1)
                        Draw_Circle(MainWindow, x, x1, r, c1)
                    Case 1
                        ' Draws the arc of fixed reactance +r1 by sweeping resistance from 0 to
                        ' 100 in the same four spans as Ysmith. Case 2 then repeats this for −r1.
                        plotR(MainWindow, 0, 1, r1, 20, c, 1)
                        plotR(MainWindow, 1, 4, r1, 10, c, 1)
                        plotR(MainWindow, 4, 10, r1, 10, c, 1)
                        plotR(MainWindow, 10, 100, r1, 10, c, 1)
                    Case 2
                        plotR(MainWindow, 0, 1, -r1, 20, c, 1)
                        plotR(MainWindow, 1, 4, -r1, 10, c, 1)
                        plotR(MainWindow, 4, 10, -r1, 10, c, 1)
                        plotR(MainWindow, 10, 100, -r1, 10, c, 1)

                End Select
            Next


        Next

        c1 = Gen_Pen_Data(c, 3)
        Draw_Circle(MainWindow, 0, 0, 1, c1)
        c1 = Gen_Pen_Data(c, 1)
        Draw_line(MainWindow, -1, 0, 1, 0, c1)
        ' Restores the caller's Zo once the grid is finished.
        Mr_Smith_common.Zo.Re = xl
        Mr_Smith_common.Zo.Im = yl
    End Sub
    Friend Sub plotG(ByRef MainWindow As PictureBox, ByVal Gstart As Double, ByVal Gstop As Double, ByVal B As Double, ByVal Dstep As Integer, ByVal c As Integer, ByVal w As Integer)
        Dim tx As New Mr_Smith_common
        Dim MyCurve As System.Drawing.Graphics 'Graphicsオブジェクト
        Dim g, xz1, yz1, xz2, yz2 As Double
        Dim i As Integer
        MyCurve = MainWindow.CreateGraphics()  'PictureBoxコントロールのGraphicsオブジェクトを作成
        ' Every iteration steps G by (Gstop − Gstart)/Dstep, which is added again and again.
        ' Rounding can leave the last G slightly off Gstop. If Dstep is 0, the loop does not run
        ' and nothing is drawn.
        g = (Gstop - Gstart) / Dstep        'Gの増分計算
        tx.YtoZ(Gstart, B, xz2, yz2)
        g = Gstart                      'gにステップ
        ' The first sample (Gstart, B) goes through YtoZ, and its results xz1, yz1 become the
        ' start of the first segment.
        tx.YtoZ(g, B, xz1, yz1)         'XYの逆変換
        For i = 1 To Dstep
            g = g + (Gstop - Gstart) / Dstep
            tx.YtoZ(g, B, xz2, yz2)
            LINEZ(MainWindow, xz1, yz1, xz2, yz2, c, w)
            ' The end of this segment becomes the start of the next one, so each sample is
            ' converted only once and the segments join up.
            xz1 = xz2
            yz1 = yz2
        Next
    End Sub
    Friend Sub LINEZ(ByRef MainWindow As PictureBox, ByVal R1 As Double, ByVal X1 As Double, ByVal R2 As Double, ByVal X2 As Double, ByVal c As Integer, ByVal w As Integer)

        Dim i As New Mr_Smith_common
        Dim x11, y11, x22, y22 As Double
        Dim MyCurve As System.Drawing.Graphics 'Graphicsオブジェクト

        MyCurve = MainWindow.CreateGraphics()  'PictureBoxコントロールのGraphicsオブジェクトを作成

        MyCurve.Dispose()
        ' Both impedance endpoints go through ZtoGamma into chart coordinates, and then a straight
        ' line joins them. A curve in the impedance plane is therefore drawn as a chain of chords,
        ' one per call.
        i.ZtoGamma(R1, X1, x11, y11)
        i.ZtoGamma(R2, X2, x22, y22)
        Dim c1 As System.Drawing.Pen = Gen_Pen_Data(c, w)
        Draw_line(MainWindow, x11, y11, x22, y22, c1)
        ' The pen is made and disposed inside each call, so callers pass only a colour code and a
        ' width.
        c1.Dispose()

    End Sub
    Friend Sub markNO(ByRef MainWindow As PictureBox, ByVal X As Double, ByVal Y As Double, ByVal frq As Integer, ByVal no As Integer, ByVal TxtMode As Integer)

        Dim MyCurve As System.Drawing.Graphics 'Graphicsオブジェクト
        Dim x1, y1 As Single
        MyCurve = MainWindow.CreateGraphics()  'PictureBoxコントロールのGraphicsオブジェクトを作成

        Dim myBrush = New SolidBrush(Color.Black)
        Dim myFont = New Font("System", 9)
        Dim Strmarker As String = ""
        Dim marker0 As New Mr_Smith_Marker()
        Dim marker1 As Marker
        Dim zr, zi As Double
        ' Fills marker1 from LoadMarker using frq and no. Its Txt and LenTxt are read only when
        ' TxtMode is 1.
        marker1 = marker0.LoadMarker(frq, no, 153, zr, zi)

        ' The label's top-left corner sits at the chart point, moved 4 pixels down when drawn so
        ' it does not cover the symbol.
        x1 = Mr_Smith_common.Scale.Xo + X * Mr_Smith_common.Scale.radius
        y1 = Mr_Smith_common.Scale.Yo - Y * Mr_Smith_common.Scale.radius
        Select Case TxtMode
            Case 0
                ' Str puts a leading space before non-negative numbers, so label 3 reads " 3". A
                ' TxtMode other than 0 or 1 leaves Strmarker empty and draws nothing visible.
                Strmarker = Str(no)
            Case 1
                ' Adds the first LenTxt characters of the marker text after the number. Left
                ' returns the whole string when LenTxt is longer than the text.
                Strmarker = Str(no) + Left(marker1.Txt, marker1.LenTxt)
        End Select
        MyCurve.DrawString(Strmarker, myFont, myBrush, x1, y1 + 4)
        MyCurve.Dispose()
        myFont.Dispose()
        myBrush.Dispose()
    End Sub

    Friend Sub plotGM(ByRef MainWindow As PictureBox, ByVal Gx As Double, ByVal Gy As Double, ByVal c As Integer)
        Dim MyCurve As System.Drawing.Graphics 'Graphicsオブジェクト


        Dim c1 As System.Drawing.Pen
        c1 = Gen_Pen_Data(c, 2)
        MyCurve = MainWindow.CreateGraphics() 'PictureBoxコントロールのGraphicsオブジェクトを作成
        ' The dot is a circle of radius 0.01 chart units drawn with a width-2 pen, so its pixel
        ' size follows the scale radius.
        Draw_Circle(MainWindow, Gx, Gy, 0.01, c1)

    End Sub
    Friend Sub plotGMT(ByRef MainWindow As PictureBox, ByVal Gx As Double, ByVal Gy As Double, ByVal c As Integer)

        Dim Xc1, Xc2, Xc3, Yc1, Yc2, Yc3, s As Double

        Dim MyCurve As System.Drawing.Graphics 'Graphicsオブジェクト


        Dim c1 As System.Drawing.Pen
        c1 = Gen_Pen_Data(c, 1)
        MyCurve = MainWindow.CreateGraphics() 'PictureBoxコントロールのGraphicsオブジェクトを作成
        ' s is the half-size of the symbol in chart units. With a scale radius of 200, 0.015 is 3
        ' pixels.
        s = 0.015
        ' The corners are at lower-left, lower-right and top-centre in chart terms. Because
        ' Draw_line flips y, the point of the triangle shows above Gx, Gy on screen.
        Xc1 = Gx - s
        Yc1 = Gy - s
        Xc2 = Gx + s
        Yc2 = Gy - s
        Xc3 = Gx
        Yc3 = Gy + s
        Draw_line(MainWindow, Xc1, Yc1, Xc2, Yc2, c1)
        Draw_line(MainWindow, Xc2, Yc2, Xc3, Yc3, c1)
        Draw_line(MainWindow, Xc3, Yc3, Xc1, Yc1, c1)

    End Sub
    Friend Sub plotGMX(ByRef MainWindow As PictureBox, ByVal Gx As Double, ByVal Gy As Double, ByVal c As Integer)

        Dim Xc1, Xc2, Xc3, Xc4, Yc1, Yc2, Yc3, Yc4, s As Double

        Dim MyCurve As System.Drawing.Graphics 'Graphicsオブジェクト


        Dim c1 As System.Drawing.Pen
        c1 = Gen_Pen_Data(c, 1)
        MyCurve = MainWindow.CreateGraphics() 'PictureBoxコントロールのGraphicsオブジェクトを作成
        s = 0.015
        Xc1 = Gx - s
        Yc1 = Gy - s
        Xc2 = Gx + s
        Yc2 = Gy - s
        Xc3 = Gx + s
        Yc3 = Gy + s
        Xc4 = Gx - s
        Yc4 = Gy + s
        ' Two diagonals, from lower-left to upper-right and from lower-right to upper-left, form
        ' an X centred on Gx, Gy.
        Draw_line(MainWindow, Xc1, Yc1, Xc3, Yc3, c1)
        Draw_line(MainWindow, Xc2, Yc2, Xc4, Yc4, c1)

    End Sub
    Friend Sub plotLine(ByVal Lo As Boolean, ByRef MainWindow As PictureBox, ByVal Zstart As COMPLEX, ByRef Zstop As COMPLEX, ByVal Zline As COMPLEX, ByVal Lextend As Double, ByVal frq As Double, ByVal Dstep As Integer, ByVal c As Integer, ByVal w As Integer)
        Dim i As Integer
        Dim L, xvstart, yvstart As Double
        Dim tx As New Mr_Smith_common

        ' L is one step of line length. The loop grows Lextend from 0 back up to the full length,
        ' so with Lextend 0.3 and Dstep 3 the lengths are 0.1, 0.2 and 0.3.
        L = Lextend / Dstep
        xvstart = Zstart.Re
        yvstart = Zstart.Im
        Lextend = 0

        For i = 1 To Dstep

            Lextend = Lextend + L

            ' Every point is worked out from the original Zstart with the growing total length,
            ' not from the previous point, so rounding errors do not add up along the trace. Zstop
            ' is ByRef, so the caller gets the point for the full length.
            tx.ConnectLine(Zstart, Zline, Lextend, frq, Zstop)

            ' When Lo is False nothing is drawn, but Zstop is still brought to the final value.
            ' Callers can use this to compute the end point without plotting.
            If Lo = True Then
                LINEZ(MainWindow, xvstart, yvstart, Zstop.Re, Zstop.Im, c, w)
            End If

            xvstart = Zstop.Re
            yvstart = Zstop.Im
        Next
    End Sub
    Friend Sub plotR(ByRef MainWindow As PictureBox, ByVal Rstart As Double, ByVal Rstop As Double, ByVal X As Double, ByVal Dstep As Integer, ByVal c As Integer, ByVal w As Integer)

        Dim i As Integer
        Dim r, Lextend, xvstart, yvstart As Double
        Dim MyCurve As System.Drawing.Graphics 'Graphicsオブジェクト

        MyCurve = MainWindow.CreateGraphics()  'PictureBoxコントロールのGraphicsオブジェクトを作成

        ' r is the resistance step, and Lextend holds the running resistance. For 0 to 1 in 20
        ' steps, the segments end at 0.05, 0.10, … and 1.0, all with reactance X.
        r = (Rstop - Rstart) / Dstep
        xvstart = Rstart
        yvstart = X
        Lextend = Rstart

        For i = 1 To Dstep

            Lextend = Lextend + r
            LINEZ(MainWindow, xvstart, yvstart, Lextend, X, c, w)
            xvstart = Lextend
            yvstart = X

        Next
    End Sub

    Friend Sub plotX(ByRef MainWindow As PictureBox, ByVal R As Double, ByVal Xstart As Double, ByVal Xstop As Double, ByVal c As Integer, ByVal w As Integer)

        Dim i As Integer, X2, x, xvstart, yvstart As Double
        Dim MyCurve As System.Drawing.Graphics 'Graphicsオブジェクト

        MyCurve = MainWindow.CreateGraphics()  'PictureBoxコントロールのGraphicsオブジェクトを作成

        ' Always uses 800 segments whatever the span, so small spans are drawn in very short
        ' chords.
        x = (Xstop - Xstart) / 800
        xvstart = R
        yvstart = Xstart

        For i = 1 To 800

            ' Each segment keeps resistance R and moves reactance by one step from the previous
            ' end point.
            X2 = yvstart + x
            LINEZ(MainWindow, xvstart, yvstart, R, X2, c, w)
            xvstart = R
            yvstart = X2

        Next
    End Sub

    Friend Sub plotY(ByRef MainWindow As PictureBox, ByVal Ystart As COMPLEX, ByVal Ystop As COMPLEX, ByVal Dstep As Integer, ByVal c As Integer, ByVal w As Integer)

        Dim tx As New Mr_Smith_common
        Dim i As Integer, Yx, Yy, R1, X1, R2, X2 As Double
        Dim Ys0, Ys1 As COMPLEX
        Dim MyCurve As System.Drawing.Graphics 'Graphicsオブジェクト

        MyCurve = MainWindow.CreateGraphics()  'PictureBoxコントロールのGraphicsオブジェクトを作成

        ' The straight path from Ystart to Ystop in the admittance plane is cut into Dstep equal
        ' complex steps. Each point is converted by YtoZ before LINEZ maps it to the chart, so the
        ' path shows as a curve on the chart.
        Yx = (Ystop.Re - Ystart.Re) / Dstep
        Yy = (Ystop.Im - Ystart.Im) / Dstep

        Ys0.Re = Ystart.Re
        Ys0.Im = Ystart.Im

        ' The start point is converted once before the loop. After that, only the new end point is
        ' converted on each step.
        tx.YtoZ(Ys0.Re, Ys0.Im, R1, X1)

        Ys1.Re = Ys0.Re
        Ys1.Im = Ys0.Im
        For i = 1 To Dstep
            Ys1.Re = Ys1.Re + Yx
            Ys1.Im = Ys1.Im + Yy
            tx.YtoZ(Ys1.Re, Ys1.Im, R2, X2)
            LINEZ(MainWindow, R1, X1, R2, X2, c, w)

            R1 = R2
            X1 = X2

        Next
    End Sub
    Friend Sub plotZ(ByRef MainWindow As PictureBox, ByVal Zstart As COMPLEX, ByVal Zstop As COMPLEX, ByVal Dstep As Integer, ByVal c As Integer, ByVal w As Integer)

        Dim i As Integer, Zx, Zy, Zs1_re, Zs1_im, Zs0_re, Zs0_im As Double
        Dim MyCurve As System.Drawing.Graphics 'Graphicsオブジェクト

        MyCurve = MainWindow.CreateGraphics()  'PictureBoxコントロールのGraphicsオブジェクトを作成

        ' The straight path from Zstart to Zstop in the impedance plane is cut into Dstep equal
        ' steps. These values go to LINEZ without conversion, because LINEZ already takes
        ' impedance.
        Zx = (Zstop.Re - Zstart.Re) / Dstep
        Zy = (Zstop.Im - Zstart.Im) / Dstep

        Zs0_re = Zstart.Re
        Zs0_im = Zstart.Im

        Zs1_re = Zs0_re
        Zs1_im = Zs0_im

        For i = 1 To Dstep

            ' Each end point is the previous end plus one step, so after Dstep steps the trace
            ' ends at Zstop apart from rounding.
            Zs1_re = Zs0_re + Zx
            Zs1_im = Zs0_im + Zy

            LINEZ(MainWindow, Zs0_re, Zs0_im, Zs1_re, Zs1_im, c, w)

            Zs0_re = Zs1_re
            Zs0_im = Zs1_im

        Next
    End Sub
    Friend Sub plotB(ByRef MainWindow As PictureBox, ByVal G As Double, ByVal Bstart As Double, ByVal Bstop As Double, ByVal c As Integer, ByVal w As Integer)

        Dim tx As New Mr_Smith_common
        Dim i As Integer, Yx, R2, X2, R1, X1 As Double
        Dim MyCurve As System.Drawing.Graphics 'Graphicsオブジェクト

        MyCurve = MainWindow.CreateGraphics()  'PictureBoxコントロールのGraphicsオブジェクトを作成

        ' Sweeps susceptance at fixed conductance G in 800 equal steps. Bstart is ByVal, so moving
        ' it forward here does not change the caller's value.
        Yx = (Bstop - Bstart) / 800

        tx.YtoZ(G, Bstart, R1, X1)
        R2 = R1
        X2 = X1
        For i = 1 To 800

            Bstart = Bstart + Yx
            ' Each new (G, B) sample is converted by YtoZ, and the previous converted point is
            ' carried over as the next start, as in plotG.
            tx.YtoZ(G, Bstart, R2, X2)
            LINEZ(MainWindow, R1, X1, R2, X2, c, w)
            R1 = R2
            X1 = X2

        Next
    End Sub
End Class
