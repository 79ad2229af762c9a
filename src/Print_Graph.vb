' Draws Smith chart graphics onto a printed page: impedance and admittance grids, swept curves,
' marker symbols and marker labels. Each drawing call receives the PrintPageEventArgs of the page
' being printed. Chart coordinates are mapped to page units through the shared
' Mr_Smith_common.PrintScale origin (Xo, Yo) and radius, with y flipped so positive values go up
' the page. Curves given as impedance or admittance are sampled in small steps, each point is
' converted with Mr_Smith_common helpers, and the points are joined by straight segments through
' LINEZ and Draw_line. Pens come from Gen_Pen_Data, which turns an integer colour code into one of
' the Plot_Graph colours.
Imports System.Drawing.Printing
Public Class Print_Graph
    ''' <summary>
    ''' Returns a new pen of width w for colour code c. The caller owns the pen and must dispose it.
    ''' The valid codes are 0 to 15, 21, 22, 31, 32, 41 to 43, 51 and 52. Any other code, such as 17
    ''' or 30, falls to Case Else and gets color16.
    ''' </summary>
    Friend Function Gen_Pen_Data(ByVal c As Integer, ByVal w As Integer, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As System.Drawing.Pen
        Select Case c
            Case 0
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color0, w)
            Case 1
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color1, w)
            Case 2
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color2, w)
            Case 3
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color3, w)
            Case 4
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color4, w)
            Case 5
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color5, w)
            Case 6
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color6, w)
            Case 7
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color7, w)
            Case 8
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color8, w)
            Case 9
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color9, w)
            Case 10
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color10, w)
            Case 11
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color11, w)
            Case 12
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color12, w)
            Case 13
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color13, w)
            Case 14
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color14, w)
            Case 15
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color15, w)
            Case 21
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color21, w)
            Case 22
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color22, w)
            Case 31
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color31, w)
            Case 32
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color32, w)
            Case 41
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color41, w)
            Case 42
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color42, w)
            Case 43
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color43, w)
            Case 51
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color51, w)
            Case 52
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color52, w)
            Case Else
                Gen_Pen_Data = New System.Drawing.Pen(Plot_Graph.color16, w)
        End Select
    End Function
    ''' <summary>
    ''' Draws a circle with centre (xo, yo) and radius r in chart units. DrawEllipse needs the
    ''' top-left corner of the bounding box, so the radius is subtracted from x and added to y
    ''' before y is flipped. For example, with Xo = Yo = 300 and a scale radius of 200, a circle at
    ''' (0.5, 0) with r = 0.5 gives r = 100, a corner at (300, 200) and a 200 by 200 box.
    ''' </summary>
    Friend Sub Draw_Circle(ByVal xo As Double, ByVal yo As Double, ByVal r As Double, ByVal c As System.Drawing.Pen, ByVal e As PrintPageEventArgs)
        Dim xp, yp As Single
        Dim wp, hp As Single
        r = CSng(r * Mr_Smith_common.PrintScale.radius)
        xp = CSng(Mr_Smith_common.PrintScale.Xo + xo * Mr_Smith_common.PrintScale.radius - r)
        yp = CSng(Mr_Smith_common.PrintScale.Yo - (yo * Mr_Smith_common.PrintScale.radius + r))
        wp = CSng(2.0# * r)
        hp = CSng(2.0# * r)
        e.Graphics.DrawEllipse(c, xp, yp, wp, hp)
    End Sub
    ''' <summary>
    ''' Maps both endpoints from chart units to page units in the same way Draw_Circle does. With Xo
    ''' = 300 and a scale radius of 200, the point (1, 0) lands at (500, Yo), on the right edge of
    ''' the unit circle.
    ''' </summary>
    Friend Sub Draw_line(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal c As System.Drawing.Pen, ByVal e As PrintPageEventArgs)
        Dim x0, y0, x, y As Single
        x0 = CSng(Mr_Smith_common.PrintScale.Xo + x1 * Mr_Smith_common.PrintScale.radius)
        y0 = CSng(Mr_Smith_common.PrintScale.Yo - y1 * Mr_Smith_common.PrintScale.radius)
        x = CSng(Mr_Smith_common.PrintScale.Xo + x2 * Mr_Smith_common.PrintScale.radius)
        y = CSng(Mr_Smith_common.PrintScale.Yo - y2 * Mr_Smith_common.PrintScale.radius)
        e.Graphics.DrawLine(c, x0, y0, x, y)
    End Sub
    ''' <summary>
    ''' Draws the admittance grid in colour c: conductance circles and susceptance arcs for each of
    ''' the three grid values in SCL, then the thick outer circle and the horizontal axis.
    ''' </summary>
    Friend Sub Ysmith(ByVal c As Integer, ByVal e As PrintPageEventArgs)
        Dim pen1 As System.Drawing.Pen
        pen1 = Gen_Pen_Data(c, 1, e)
        Dim Re, Im As Double
        Re = Mr_Smith_common.Zo.Re
        Im = Mr_Smith_common.Zo.Im
        ' Zo is held at 1 + j0 while the grid is drawn, and the saved parts are written back at
        ' the end. An exception in between would leave Zo at 1 + j0.
        Mr_Smith_common.Zo.Re = 1
        Mr_Smith_common.Zo.Im = 0
        Dim sc, r, x, i As Double
        For m As Integer = 0 To 2
            sc = Mr_Smith_common.SCL(m)
            For s As Integer = 0 To 2
                Select Case s
                    Case 0
                        ' Constant-conductance circle mirrored to the left. For sc = 1 the centre
                        ' is -0.5 and the radius is 0.5, so the circle runs from -1 to 0 on the
                        ' axis.
                        x = -sc / (sc + 1.0#)
                        i = 0.0#
                        r = 1.0# / (sc + 1.0#)
                        Draw_Circle(x, i, r, pen1, e)
                    Case 1
                        ' Arcs of constant susceptance +sc, swept over G. The first range uses 20
                        ' steps and the wider ranges use 10, so the steps grow from about 0.05 to
                        ' 9.
                        Call plotG(0.01, 1.0#, sc, 20, c, 1, e)
                        Call plotG(1.0#, 4.0#, sc, 10, c, 1, e)
                        Call plotG(4.0#, 10.0#, sc, 10, c, 1, e)
                        Call plotG(10.0#, 100.0#, sc, 10, c, 1, e)
                    Case 2
                        ' The same arcs with negative susceptance, giving the mirror image below
                        ' the axis.
                        Call plotG(0.01, 1.0#, -sc, 20, c, 1, e)
                        Call plotG(1.0#, 4.0#, -sc, 10, c, 1, e)
                        Call plotG(4.0#, 10.0#, -sc, 10, c, 1, e)
                        Call plotG(10.0#, 100.0#, -sc, 10, c, 1, e)
                End Select
                Draw_Circle(x, i, r, pen1, e)
            Next s
        Next m
        pen1.Dispose()
        ' The unit circle is drawn last with a width-3 pen so it stands out from the grid.
        pen1 = Gen_Pen_Data(c, 3, e)
        Draw_Circle(0, 0, 1, pen1, e)
        pen1.Dispose()
        pen1 = Gen_Pen_Data(c, 1, e)
        Draw_line(-1.0#, 0.0#, 1.0#, 0.0#, pen1, e)
        pen1.Dispose()
        Mr_Smith_common.Zo.Re = Re
        Mr_Smith_common.Zo.Im = Im
    End Sub
    ''' <summary>
    ''' Draws the impedance grid. It has the same structure as Ysmith, but it uses resistance
    ''' circles to the right of centre and reactance arcs from plotR.
    ''' </summary>
    Friend Sub Zsmith(ByVal c As Integer, ByVal e As PrintPageEventArgs)
        Dim pen1 As System.Drawing.Pen
        pen1 = Gen_Pen_Data(c, 1, e)
        Dim Re, Im As Double
        Re = Mr_Smith_common.Zo.Re
        Im = Mr_Smith_common.Zo.Im
        ' Zo is forced to 1 + j0 for the duration of the drawing and then restored from Re and Im.
        Mr_Smith_common.Zo.Re = 1
        Mr_Smith_common.Zo.Im = 0
        Dim sc, r, x, i As Double
        For m As Integer = 0 To 2
            sc = Mr_Smith_common.SCL(m)
            For s As Integer = 0 To 2
                Select Case s
                    Case 0
                        ' Constant-resistance circle. For sc = 1 the centre is 0.5 and the radius
                        ' is 0.5, so the circle passes through the chart centre and the point (1,
                        ' 0).
                        x = sc / (sc + 1.0#)
                        i = 0.0#
                        r = 1.0# / (sc + 1.0#)
                        Draw_Circle(x, i, r, pen1, e)
                    Case 1
                        ' Arcs of constant reactance +sc, swept over resistance from 0 to 100 in
                        ' ranges of increasing step size.
                        Call plotR(0.0#, 1.0#, sc, 20, c, 1, e)
                        Call plotR(1.0#, 4.0#, sc, 10, c, 1, e)
                        Call plotR(4.0#, 10.0#, sc, 10, c, 1, e)
                        Call plotR(10.0#, 100.0#, sc, 10, c, 1, e)
                    Case 2
                        Call plotR(0.0#, 1.0#, -sc, 20, c, 1, e)
                        Call plotR(1.0#, 4.0#, -sc, 10, c, 1, e)
                        Call plotR(4.0#, 10.0#, -sc, 10, c, 1, e)
                        Call plotR(10.0#, 100.0#, -sc, 10, c, 1, e)
                End Select
            Next s
        Next m
        pen1.Dispose()
        pen1 = Gen_Pen_Data(c, 3, e)
        Draw_Circle(0, 0, 1, pen1, e)
        pen1.Dispose()
        pen1 = Gen_Pen_Data(c, 1, e)
        Draw_line(-1.0#, 0.0#, 1.0#, 0.0#, pen1, e)
        pen1.Dispose()
        Mr_Smith_common.Zo.Re = Re
        Mr_Smith_common.Zo.Im = Im
    End Sub
    ''' <summary>
    ''' Traces the curve of constant susceptance B as G runs from Gstart to Gstop. Each sampled
    ''' admittance is converted with YtoZ and joined to the previous one by LINEZ.
    ''' </summary>
    Friend Sub plotG(ByVal Gstart As Double, ByVal Gstop As Double, ByVal B As Double, ByVal Dstep As Integer, ByVal c As Integer, ByVal w As Integer, ByVal e As PrintPageEventArgs)
        Dim sm As New Mr_Smith_common
        Dim Ls, Rs, Xs, G As Double
        Dim Rp, Xp As Double
        ' Dstep must be nonzero. The loop runs Dstep times, so the last segment ends at Gstop.
        ' For example, 1 to 4 in 10 steps ends at G = 4.
        Ls = (Gstop - Gstart) / Dstep
        sm.YtoZ(Gstart, B, Rp, Xp)
        G = Gstart
        sm.YtoZ(G, B, Rs, Xs)
        For m As Integer = 1 To Dstep
            G = G + Ls
            sm.YtoZ(G, B, Rp, Xp)
            LINEZ(Rs, Xs, Rp, Xp, c, w, e)
            ' The end of this segment becomes the start of the next, so each point after the first
            ' is converted only once.
            Rs = Rp
            Xs = Xp
        Next
    End Sub
    ''' <summary>
    ''' Converts both impedance endpoints to chart coordinates with ZtoGamma and draws a straight
    ''' chord between them. Curves are therefore approximated by many short chords. A new pen is
    ''' created and disposed for every segment.
    ''' </summary>
    Friend Sub LINEZ(ByVal R1 As Double, ByVal X1 As Double, ByVal R2 As Double, ByVal X2 As Double, ByVal c As Integer, ByVal w As Integer, ByVal e As PrintPageEventArgs)
        Dim sm As New Mr_Smith_common
        Dim x0, y0, x3, y1 As Double
        sm.ZtoGamma(R1, X1, x0, y0)
        sm.ZtoGamma(R2, X2, x3, y1)
        Dim pen1 As System.Drawing.Pen = Gen_Pen_Data(c, w, e)
        Draw_line(x0, y0, x3, y1, pen1, e)
        pen1.Dispose()
    End Sub
    ''' <summary>
    ''' Writes a marker label at chart point (X, Y), 4 page units below it. TxtMode 0 prints only
    ''' the number, and 1 adds the first LenTxt characters of the marker text loaded for (frq, no).
    ''' Any other mode draws an empty string. Str gives a non-negative number a leading space.
    ''' </summary>
    Friend Sub markNO(ByVal X As Double, ByVal Y As Double, ByVal frq As Integer, ByVal no As Integer, ByVal TxtMode As Integer, ByVal e As PrintPageEventArgs)
        Dim TXT As System.Drawing.SolidBrush
        TXT = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        Dim font1 As System.Drawing.Font
        font1 = New System.Drawing.Font("System", 9)
        Dim mkr As New Mr_Smith_Marker
        Dim mx, my As Single
        Dim txt0 As String = ""
        Dim Gx, Gy As Double
        Dim mkd As Marker
        mkd = mkr.LoadMarker(frq, no, 153, Gx, Gy)
        mx = CSng(Mr_Smith_common.PrintScale.Xo + X * Mr_Smith_common.PrintScale.radius)
        my = CSng(Mr_Smith_common.PrintScale.Yo - Y * Mr_Smith_common.PrintScale.radius)
        Select Case TxtMode
            Case 0
                txt0 = Str(no)
            Case 1
                txt0 = Str(no) + Microsoft.VisualBasic.Left(mkd.Txt, mkd.LenTxt)
        End Select
        e.Graphics.DrawString(txt0, font1, TXT, mx, my + 4)
        font1.Dispose()
        TXT.Dispose()
    End Sub
    ''' <summary>
    ''' Marks a point with a small circle, 0.01 chart units in radius, drawn with a width-2 pen.
    ''' </summary>
    Friend Sub plotGM(ByVal Gx As Double, ByVal Gy As Double, ByVal c As Integer, ByVal e As PrintPageEventArgs)
        Dim pen1 As System.Drawing.Pen
        pen1 = Gen_Pen_Data(c, 2, e)
        Call Draw_Circle(Gx, Gy, 0.01, pen1, e)
    End Sub
    ''' <summary>
    ''' Marks a point with a triangle. The base corners are at Gy - R and the apex is at Gy + R, so
    ''' after the y flip the triangle points up on the page. With a scale radius of 200, R = 0.015
    ''' is 3 page units.
    ''' </summary>
    Friend Sub plotGMT(ByVal Gx As Double, ByVal Gy As Double, ByVal c As Integer, ByVal e As PrintPageEventArgs)
        Dim pen1 As System.Drawing.Pen
        pen1 = Gen_Pen_Data(c, 1, e)
        Dim R As Double
        R = 0.015
        Dim x0, y0, x1, y1, x2, y2 As Double
        x0 = Gx - R
        y0 = Gy - R
        x1 = Gx + R
        y1 = Gy - R
        x2 = Gx
        y2 = Gy + R
        Draw_line(x0, y0, x1, y1, pen1, e)
        Draw_line(x1, y1, x2, y2, pen1, e)
        Draw_line(x2, y2, x0, y0, pen1, e)
    End Sub
    ''' <summary>
    ''' Marks a point with an X made of the two diagonals of a square of half-width R around (Gx,
    ''' Gy).
    ''' </summary>
    Friend Sub plotGMX(ByVal Gx As Double, ByVal Gy As Double, ByVal c As Integer, ByVal e As PrintPageEventArgs)
        Dim pen1 As System.Drawing.Pen
        pen1 = Gen_Pen_Data(c, 1, e)
        Dim R As Double
        R = 0.015
        Dim x0, y0, x1, y1, x2, y2, x3, y3 As Double
        x0 = Gx - R
        y0 = Gy - R
        x1 = Gx + R
        y1 = Gy - R
        x2 = Gx + R
        y2 = Gy + R
        x3 = Gx - R
        y3 = Gy + R
        Draw_line(x0, y0, x2, y2, pen1, e)
        Draw_line(x1, y1, x3, y3, pen1, e)
    End Sub
    ''' <summary>
    ''' Follows the impedance seen through a line of impedance Zline as its length grows from 0 to
    ''' Lextend at frequency frq. Segments are drawn only when Lo is True. Zstop is ByRef, so the
    ''' impedance left in it after the last step reaches the caller whether or not anything was
    ''' drawn.
    ''' </summary>
    Friend Sub plotLine(ByVal Lo As Boolean, ByVal Zstart As COMPLEX, ByRef Zstop As COMPLEX, ByVal Zline As COMPLEX, ByVal Lextend As Double, ByVal frq As Double, ByVal Dstep As Integer, ByVal c As Integer, ByVal w As Integer, ByVal e As PrintPageEventArgs)
        Dim Zs As COMPLEX
        Dim sm As New Mr_Smith_common
        Dim Lstep As Double
        Dim L As Double
        L = Lextend / Dstep
        Zs.Re = Zstart.Re
        Zs.Im = Zstart.Im
        For m As Integer = 1 To Dstep
            ' Lstep is incremented before use and the loop runs Dstep times, so the final length
            ' is Lextend. For example, 0.5 in 10 steps ends at 0.5.
            Lstep = Lstep + L
            ' Each step is computed from Zstart with the running length, not from the previous
            ' point, so step errors do not build up. Lstep starts at 0 because VB initialises
            ' locals to 0.
            sm.ConnectLine(Zstart, Zline, Lstep, frq, Zstop)
            If Lo = True Then
                LINEZ(Zs.Re, Zs.Im, Zstop.Re, Zstop.Im, c, w, e)
            End If
            Zs.Re = Zstop.Re
            Zs.Im = Zstop.Im
        Next m
    End Sub
    ''' <summary>
    ''' Traces the line of constant reactance X as resistance runs from Rstart to Rstop. For
    ''' example, 0 to 1 in 20 steps moves 0.05 per segment.
    ''' </summary>
    Friend Sub plotR(ByVal Rstart As Double, ByVal Rstop As Double, ByVal X As Double, ByVal Dstep As Integer, ByVal c As Integer, ByVal w As Integer, ByVal e As PrintPageEventArgs)
        Dim m As Integer
        Dim Rs, Rstep, Rd, Xd As Double
        Rs = Rstart
        ' Dstep must be nonzero. The sweep ends at Rstop.
        Rstep = (Rstop - Rstart) / Dstep
        Rd = Rstart
        Xd = X
        For m = 1 To Dstep
            Rs = Rs + Rstep
            LINEZ(Rd, Xd, Rs, X, c, w, e)
            Rd = Rs
            Xd = X
        Next m
    End Sub
    ''' <summary>
    ''' Traces the arc of constant resistance R as reactance runs from Xstart to Xstop. Each segment
    ''' starts where the previous one ended.
    ''' </summary>
    Friend Sub plotX(ByVal R As Double, ByVal Xstart As Double, ByVal Xstop As Double, ByVal c As Integer, ByVal w As Integer, ByVal e As PrintPageEventArgs)
        Dim m As Integer
        Dim Xs, Xstep, x0, y0 As Double
        ' Always 800 segments, so the arc ends at Xstop.
        Xstep = (Xstop - Xstart) / 800.0#
        x0 = R
        y0 = Xstart
        For m = 1 To 800
            Xs = y0 + Xstep
            LINEZ(x0, y0, R, Xs, c, w, e)
            x0 = R
            y0 = Xs
        Next m
    End Sub
    ''' <summary>
    ''' Samples the segment from Ystart to Ystop at Dstep evenly spaced admittances. Each point is
    ''' converted to impedance with YtoZ, and consecutive points are joined with LINEZ.
    ''' </summary>
    Friend Sub plotY(ByVal Ystart As COMPLEX, ByVal Ystop As COMPLEX, ByVal Dstep As Integer, ByVal c As Integer, ByVal w As Integer, ByVal e As PrintPageEventArgs)
        Dim sm As New Mr_Smith_common
        Dim m As Integer
        Dim Ls, Rs As Double
        Dim Rp, Xp, x0, y0 As Double
        Dim x1, y1 As Double
        Dim x, ze As Double
        ' A straight line in the admittance plane is converted point by point, so it is drawn as
        ' its curved image on the chart. It ends at Ystop.
        Ls = (Ystop.Re - Ystart.Re) / Dstep
        Rs = (Ystop.Im - Ystart.Im) / Dstep
        x0 = Ystart.Re
        y0 = Ystart.Im
        ' The first point is converted before the loop so that each iteration converts only its
        ' new end point.
        sm.YtoZ(x0, y0, Rp, Xp)
        x1 = x0
        y1 = y0
        For m = 1 To Dstep
            x1 = x1 + Ls
            y1 = y1 + Rs
            sm.YtoZ(x1, y1, x, ze)
            LINEZ(Rp, Xp, x, ze, c, w, e)
            Rp = x
            Xp = ze
        Next
    End Sub
    ''' <summary>
    ''' Each point is stepped from the previous one by the fixed increments Ls and Rs, and no
    ''' conversion is needed because LINEZ already takes impedances.
    ''' </summary>
    Friend Sub plotZ(ByVal Zstart As COMPLEX, ByVal Zstop As COMPLEX, ByVal Dstep As Integer, ByVal c As Integer, ByVal w As Integer, ByVal e As PrintPageEventArgs)
        Dim m As Integer
        Dim Ls, Rs As Double
        Dim x0, y0 As Double
        Dim x1, y1 As Double
        ' A straight line in the impedance plane, ending at Zstop.
        Ls = (Zstop.Re - Zstart.Re) / Dstep
        Rs = (Zstop.Im - Zstart.Im) / Dstep
        x0 = Zstart.Re
        y0 = Zstart.Im
        x1 = x0
        y1 = y0
        For m = 1 To Dstep
            x1 = x0 + Ls
            y1 = y0 + Rs
            LINEZ(x0, y0, x1, y1, c, w, e)
            x0 = x1
            y0 = y1
        Next
    End Sub
    ''' <summary>
    ''' Traces the arc of constant conductance G as susceptance runs from Bstart to Bstop. Each
    ''' admittance is converted to impedance with YtoZ before being drawn.
    ''' </summary>
    Friend Sub plotB(ByVal G As Double, ByVal Bstart As Double, ByVal Bstop As Double, ByVal c As Integer, ByVal w As Integer, ByVal e As PrintPageEventArgs)
        Dim sm As New Mr_Smith_common
        Dim Ls As Double
        Dim x0, y0 As Double
        Dim x1, y1 As Double
        Dim B As Double
        ' A constant-conductance arc in 800 steps, ending at Bstop.
        Ls = (Bstop - Bstart) / 800.0#
        B = Bstart
        sm.YtoZ(G, Bstart, x0, y0)
        x1 = x0
        y1 = y0
        For m As Integer = 1 To 800
            B = B + Ls
            sm.YtoZ(G, B, x1, y1)
            LINEZ(x0, y0, x1, y1, c, w, e)
            x0 = x1
            y0 = y1
        Next m
    End Sub
End Class
