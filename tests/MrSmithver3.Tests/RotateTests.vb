''' <summary>Rotate menu: series and parallel elements, complex elements and connected lines.</summary>
<Collection("Ui")>
Public Class RotateTests
    Private ReadOnly m As Mr_Smith = Ui.Main

    ''' <summary>A new job at 1 GHz with marker 0 at 25 + j0 Ω.</summary>
    Private Sub StartAt25()
        Ui.NewJob()
        Ui.AddMarker("25", "0")
    End Sub

    ''' <summary>
    ''' LoadMarker fills the result through its last two arguments. The asserts below read it as an
    ''' admittance: 25 Ω gives 1/25 = 0.04 S.
    ''' </summary>
    Private Function Y(n As Integer) As COMPLEX
        Dim mk As New Mr_Smith_Marker
        mk.LoadMarker(0, n, 1, Y.Re, Y.Im)
    End Function

    <Fact>
    Public Sub SeriesElementSetPreviewsCloseAddsCancelAddsNothingAndScrollSteps()
        StartAt25()
        Dim preview As COMPLEX
        Ui.Answer(Of SetRotate)(Sub(d)
                                    ' At 1 GHz, 5 nH gives X = 2π · 1e9 · 5e-9 = 31.4159 Ω. Set
                                    ' only previews it into Tmp(1), and Close is what adds the
                                    ' marker.
                                    d.ElementValue.Text = "5n"
                                    d.SetButton.PerformClick()
                                    preview = Tmp(1)
                                    d.CloseButton.PerformClick()
                                End Sub)
        Ui.Run(Sub() m.Rotate_SL.PerformClick())
        Assert.Equal(31.4159, preview.Im, 3)
        Assert.Equal(1, LastMarker)
        Assert.Equal(25, Ui.Z(1).Re, 6)
        Assert.Equal(31.4159, Ui.Z(1).Im, 3)
        Assert.Equal(opSerialL, Mkr(0, 1).Operation)
        Assert.Equal("[+ 5nH]", Mkr(0, 1).Txt)
        Assert.StartsWith(" 1: 25 +j31.41", CStr(m.MarkerList.Items(1)))
        ' Cancel after Set adds nothing; the scroll bar steps X by Zo/10 and C along E12.
        Dim stepped As String = "", steppedC As String = ""
        Ui.Answer(Of SetRotate)(Sub(d)
                                    ' The bar is moved to −3. With steps of Zo/10 = 5 Ω the box
                                    ' reads 15, so the bar runs mirrored to the value.
                                    Ui.Raise(d.VScroll1, "OnScroll", New ScrollEventArgs(ScrollEventType.SmallDecrement, -3))
                                    stepped = d.ElementValue.Text
                                    d.SetButton.PerformClick()
                                    ' Set then Cancel must leave LastMarker at 1, as checked
                                    ' below.
                                    d.CanselButton.PerformClick()
                                End Sub)
        Ui.Run(Sub() m.Rotate_SX.PerformClick())
        Ui.Answer(Of SetRotate)(Sub(d)
                                    ' One step down from wherever the bar stands moves C to the
                                    ' next E12 value, 1.2p.
                                    Ui.Raise(d.VScroll1, "OnScroll", New ScrollEventArgs(ScrollEventType.SmallDecrement, d.VScroll1.Value - 1))
                                    steppedC = d.ElementValue.Text
                                    d.CanselButton.PerformClick()
                                End Sub)
        Ui.Run(Sub() m.Rotate_SC.PerformClick())
        Assert.Equal("15 ", stepped)
        Assert.Equal("1.2p", steppedC)
        Assert.Equal(1, LastMarker)
        Assert.False(ParamRotate.FragR)
    End Sub

    <Fact>
    Public Sub ParallelElementsAddSusceptanceOrConductance()
        StartAt25()
        Ui.Answer(Of SetRotate)(Sub(d)
                                    ' At 1 GHz, 1 pF gives B = 2π · 1e9 · 1e-12 = 0.0062832 S,
                                    ' added to G = 1/25 = 0.04 S.
                                    d.ElementValue.Text = "1p"
                                    d.SetButton.PerformClick()
                                    d.CloseButton.PerformClick()
                                End Sub)
        Ui.Run(Sub() m.Rotate_PC.PerformClick())
        Ui.Answer(Of SetRotate)(Sub(d)
                                    d.ElementValue.Text = "50"
                                    d.SetButton.PerformClick()
                                    d.CloseButton.PerformClick()
                                End Sub)
        Ui.Run(Sub()
                   ' Selecting marker 0 first makes it the base, so the 50 Ω in parallel gives
                   ' 1/25 + 1/50 = 0.06 S on 25 Ω rather than on marker 1, and Operand records
                   ' slot 0.
                   m.MarkerList.SelectedIndex = 0
                   m.Rotate_PR.PerformClick()
               End Sub)
        Assert.Equal(2, LastMarker)
        Assert.Equal(0.04, Y(1).Re, 9)
        Assert.Equal(0.0062832, Y(1).Im, 6)
        Assert.Equal("[//1pF]", Mkr(0, 1).Txt)
        Assert.Equal(0.06, Y(2).Re, 9)
        Assert.Equal(0, Y(2).Im, 9)
        Assert.Equal(0, Mkr(0, 2).Operand)
        ' A resistance of 0 is taken too.
        Ui.Answer(Of SetRotate)(Sub(d)
                                    ' A zero resistance is accepted by Set. Cancel then closes the
                                    ' dialog, and nothing further is asserted.
                                    d.ElementValue.Text = "0"
                                    d.SetButton.PerformClick()
                                    d.CanselButton.PerformClick()
                                End Sub)
        Ui.Run(Sub() m.Rotate_SR.PerformClick())
    End Sub

    <Fact>
    Public Sub ComplexElementsAddParallelZAndSeriesY()
        StartAt25()
        Ui.Answer(Of SetRotate2)(Sub(d)
                                     ' 25 Ω in parallel with 50 Ω is 25 · 50/75 = 16.667 Ω.
                                     d.ElementValueRe.Text = "50" : d.ElementValueIm.Text = "0"
                                     d.SetButton.PerformClick()
                                     d.CloseButton.PerformClick()
                                 End Sub)
        Ui.Run(Sub() m.Rotate_Z.PerformClick())
        Assert.Equal(1, LastMarker)
        Assert.Equal(16.6667, Ui.Z(1).Re, 3)
        Assert.Equal(0, Ui.Z(1).Im, 6)
        Ui.Answer(Of SetRotate2)(Sub(d)
                                     ' The series admittance 0.01 + j0.01 S is (0.01 −
                                     ' j0.01)/0.0002 = 50 − j50 Ω, and adding 25 Ω gives 75 − j50.
                                     d.ElementValueRe.Text = "10m" : d.ElementValueIm.Text = "10m"
                                     d.SetButton.PerformClick()
                                     d.CloseButton.PerformClick()
                                 End Sub)
        Ui.Run(Sub()
                   m.MarkerList.SelectedIndex = 0
                   m.Rotate_Y.PerformClick()
               End Sub)
        Assert.Equal(2, LastMarker)
        Assert.Equal(75, Ui.Z(2).Re, 6)
        Assert.Equal(-50, Ui.Z(2).Im, 6)
    End Sub

    <Fact>
    Public Sub ConnectLineInMetresWavelengthsAndDegreesTurnsQuarterWaveTo100Ohm()
        StartAt25()
        ' A quarter wavelength at 1 GHz in metres, about 0.075 m. A quarter-wave 50 Ω line turns
        ' 25 Ω into 50²/25 = 100 Ω.
        Dim quarter As Double = MathConst.c / 1000000000.0 / 4
        Dim lines() As MenuItem = {m.Rotate_Line_M, m.Rotate_Line_W, m.Rotate_Line_P}
        ' The same quarter wave given as metres, as 0.25 λ and as 90 degrees.
        Dim lengths() As String = {CStr(quarter), "250m", "90"}
        Dim scroll As Integer
        For i As Integer = 0 To 2
            ' k is copied per pass so each dialog handler sees its own index and not the shared
            ' loop variable.
            Dim k As Integer = i
            Ui.Answer(Of SetRotate3)(Sub(d)
                                         Assert.Equal("50", d.ElementValueZL.Text)
                                         d.ElementValueLn.Text = lengths(k)
                                         d.SetButton.PerformClick()
                                         If k = 1 Then scroll = d.VScroll2.Value
                                         d.CloseButton.PerformClick()
                                     End Sub)
            Ui.Run(Sub()
                       ' Marker 0 is reselected each pass, so every line starts from 25 Ω and the
                       ' results land in slots 1 to 3.
                       m.MarkerList.SelectedIndex = 0
                       lines(k).PerformClick()
                   End Sub)
            Assert.Equal(i + 1, LastMarker)
            Assert.Equal(100, Ui.Z(i + 1).Re, 2)
            Assert.Equal(0, Ui.Z(i + 1).Im, 2)
        Next
        ' A quarter wavelength is 50 steps of 1/200 λ, shown mirrored on the bar.
        Assert.Equal(-50, scroll)
        ' Scrolling past -180 degrees stops at -180.
        Dim shown As String = ""
        Ui.Answer(Of SetRotate3)(Sub(d)
                                     ' Scrolling to 200 must clamp the shown length at −180
                                     ' degrees. Cancel leaves slot 3 from the degree pass
                                     ' untouched.
                                     Ui.Raise(d.VScroll2, "OnScroll", New ScrollEventArgs(ScrollEventType.SmallIncrement, 200))
                                     shown = d.ElementValueLn.Text
                                     d.CanselButton.PerformClick()
                                 End Sub)
        Ui.Run(Sub() m.Rotate_Line_P.PerformClick())
        Assert.Equal("-180", Trim(shown))
        Assert.Equal(opConnTL_d, Mkr(0, 3).Operation)
        Assert.Equal("[50Ω/90deg]", Mkr(0, 3).Txt)
    End Sub
End Class
