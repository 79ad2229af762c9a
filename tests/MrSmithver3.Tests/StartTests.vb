''' <summary>
''' Checks the state that the shared program reaches once its start sequence is done: the opening
''' window is marked finished, the title ends in the new-work suffix, the Smith chart and impedance
''' chart are chosen, and the single frequency is 1G.
''' </summary>
<Collection("Ui")>
Public Class StartTests
    <Fact>
    Public Sub StartShowsSplashThenConditionThenNewImpedanceChart()
        Dim m As Mr_Smith = Ui.Main
        Ui.Run(Sub()
                   Assert.True(Opening_Window_Ending_Flag)
                   Assert.EndsWith(" [新規]", m.Text)
                   Assert.True(Scrn.Init)
                   Assert.Same(m.MainWindow, SmithChart)
                   Assert.Equal(0, Sys.ChartType)
                   Assert.True(m.Z_chart.Checked)
                   Assert.Equal(1000000000.0, frequency(0))
                   Assert.Equal("1G", Trim(m.frequency.Text))
               End Sub)
    End Sub
End Class
