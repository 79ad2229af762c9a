''' <summary>Every dialog gives the main window back however it ends (Ui.Run checks it after each step).</summary>
<Collection("Ui")>
Public Class DialogTests
    Private ReadOnly m As Mr_Smith = Ui.Main

    <Fact>
    Public Sub EachDialogEndingEnablesTheMainWindowAgain()
        Ui.NewJob()
        ' Each reply is queued before the click that opens its dialog, and the cancel and close
        ' endings are both taken for every rotate dialog.
        Ui.Answer(Of SetCondition)(Sub(d) d.Cansel_Button.PerformClick())
        Ui.Run(Sub() m.ChgCondition.PerformClick())
        ' The marker dialog is opened only after a marker exists.
        Ui.AddMarker("25", "0")
        Ui.Answer(Of SetMarker)(Sub(d) d.Cansel_Button.PerformClick())
        Ui.Run(Sub() m.Pset_Z.PerformClick())
        Ui.Answer(Of SetRotate)(Sub(d) d.CanselButton.PerformClick())
        Ui.Run(Sub() m.Rotate_SR.PerformClick())
        Ui.Answer(Of SetRotate)(Sub(d) d.CloseButton.PerformClick())
        Ui.Run(Sub() m.Rotate_SR.PerformClick())
        ' SetRotate2 and SetRotate3 are each reached from two different menu items, one item per
        ' ending.
        Ui.Answer(Of SetRotate2)(Sub(d) d.CanselButton.PerformClick())
        Ui.Run(Sub() m.Rotate_Z.PerformClick())
        Ui.Answer(Of SetRotate2)(Sub(d) d.CloseButton.PerformClick())
        Ui.Run(Sub() m.Rotate_Y.PerformClick())
        Ui.Answer(Of SetRotate3)(Sub(d) d.CanselButton.PerformClick())
        Ui.Run(Sub() m.Rotate_Line_W.PerformClick())
        Ui.Answer(Of SetRotate3)(Sub(d) d.CloseButton.PerformClick())
        Ui.Run(Sub() m.Rotate_Line_P.PerformClick())
        ' EraseSWR with nothing to erase says so and ends in its Load.
        Ui.Answer(DialogResult.OK)
        Ui.Run(Sub() m.EraseSWRCircle.PerformClick())
        Ui.Answer(Of SetSWR)(Sub(d)
                                 d.SWRValue.Text = "3"
                                 d.SetButton.PerformClick()
                                 d.ExitButton.PerformClick()
                             End Sub)
        Ui.Run(Sub() m.DrawSWRCircle.PerformClick())
        ' With one circle present, a plain Exit is the third way this dialog can end.
        Ui.Answer(Of EraseSWR)(Sub(d) d.ExitButton.PerformClick())
        Ui.Run(Sub() m.EraseSWRCircle.PerformClick())
        ' Erasing the last one says none is left and ends the dialog.
        Ui.Answer(Of EraseSWR)(Sub(d)
                                   d.SWRCircleList.SetSelected(0, True)
                                   d.EraseButton.PerformClick()
                               End Sub)
        Ui.Answer(DialogResult.OK)
        Ui.Run(Sub() m.EraseSWRCircle.PerformClick())
        ' Operation 0 in slot 0 shows that the last circle is gone.
        Assert.Equal(0, CsrRec(0).Operation)
    End Sub
End Class
