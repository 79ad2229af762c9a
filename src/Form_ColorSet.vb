'----------------------------------------------------------------------------------------------------------------------------
Public Class Form_ColorSet
    ''' <summary>
    ''' Staging copies of the nine plot colours edited by this dialog. They are Shared, so all
    ''' instances of the form use one set. Load overwrites all nine from Plot_Graph before any pick,
    ''' so nothing from an earlier cancelled session carries over.
    ''' </summary>
    Private Shared color21 As Color, color22 As Color, _
                            color31 As Color, color32 As Color, color41 As Color, _
                            color42 As Color, color43 As Color, color51 As Color, color52 As Color
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub Form_ColorSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Copy the applied colours into the staging fields. From here on the buttons change only
        ' these copies, and Plot_Graph stays unchanged until OK.
        color21 = Plot_Graph.color21 : color22 = Plot_Graph.color22 ' カラーの初期設定
        color31 = Plot_Graph.color31 : color32 = Plot_Graph.color32
        color41 = Plot_Graph.color41 : color42 = Plot_Graph.color42 : color43 = Plot_Graph.color43
        color51 = Plot_Graph.color51 : color52 = Plot_Graph.color52
        ' Paint the swatches once so the dialog opens showing the colours currently in use.
        Call SetColorPanel()                            ' パネルカラー設定
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub SetColorPanel()
        ' Repaints every swatch from the staged fields, not only the one just edited, so any
        ' handler can call it after changing a single field. Mapping: 21/22 are the Z and Y chart
        ' panels, 31/32 the RXGB and conjugate cursors, 41–43 the SWR, Q and impedance cursors,
        ' and 51/52 the frequency locus and marker.
        Panel_Zchart.BackColor = color21 : Panel_Ychart.BackColor = color22
        Panel_RXGBcsr.BackColor = color31 : Panel_ConjCsr.BackColor = color32
        Panel_SWRCsr.BackColor = color41 : Panel_Qcsr.BackColor = color42 : Panel_ImpCsr.BackColor = color43
        Panel_FrqLocus.BackColor = color51
        Panel_FrqMarker.BackColor = color52
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub CHG_Zchart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles CHG_Zchart.Click
        ' The picker is seeded from the staged color21, which starts as the applied colour.
        ColorDialog1.Color = color21 ' 初期値はパラメータ設定値
        ' The dialog result is not checked. Cancelling the picker leaves Color at the seed, so
        ' color21 keeps the earlier pick.
        ColorDialog1.ShowDialog()
        color21 = ColorDialog1.Color
        Call SetColorPanel()                    ' パラメータパネル色設定
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub CHG_Ychart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles CHG_Ychart.Click
        ' Same seed, show, store, repaint sequence as the Z chart handler, and each handler
        ' touches just its own field. Adding a colour therefore means a new field plus matching
        ' lines in Load, SetColorPanel and OK.
        ColorDialog1.Color = color22 ' 初期値はパラメータ設定値
        ColorDialog1.ShowDialog()
        color22 = ColorDialog1.Color
        Call SetColorPanel()                    ' パラメータパネル色設定
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub GHG_RXGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles GHG_RXGB.Click
        ColorDialog1.Color = color31 ' 初期値はパラメータ設定値
        ColorDialog1.ShowDialog()
        color31 = ColorDialog1.Color
        Call SetColorPanel()                    ' パラメータパネル色設定
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub CHG_Conj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles CHG_Conj.Click
        ColorDialog1.Color = color32 ' 初期値はパラメータ設定値
        ColorDialog1.ShowDialog()
        color32 = ColorDialog1.Color
        Call SetColorPanel()                    ' パラメータパネル色設定
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub CHG_SWRCsr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles CHG_SWRCsr.Click
        ' The SWR, Q and impedance cursor handlers write color41, color42 and color43 in turn,
        ' which SetColorPanel shows on three separate panels.
        ColorDialog1.Color = color41 ' 初期値はパラメータ設定値
        ColorDialog1.ShowDialog()
        color41 = ColorDialog1.Color
        Call SetColorPanel()                    ' パラメータパネル色設定
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub CHG_QCsr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles CHG_QCsr.Click
        ColorDialog1.Color = color42 ' 初期値はパラメータ設定値
        ColorDialog1.ShowDialog()
        color42 = ColorDialog1.Color
        Call SetColorPanel()                    ' パラメータパネル色設定
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub CHG_ImpCsr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles CHG_ImpCsr.Click
        ColorDialog1.Color = color43 ' 初期値はパラメータ設定値
        ColorDialog1.ShowDialog()
        color43 = ColorDialog1.Color
        Call SetColorPanel()                    ' パラメータパネル色設定
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub CHG_FrqLocus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles CHG_FrqLocus.Click
        ColorDialog1.Color = color51 ' 初期値はパラメータ設定値
        ColorDialog1.ShowDialog()
        color51 = ColorDialog1.Color
        Call SetColorPanel()                    ' パラメータパネル色設定
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles OK_Button.Click
        ' This is the only place the staged colours are written back. All nine are copied
        ' together, so entries the user never changed are rewritten with the values they already
        ' had.
        Plot_Graph.color21 = color21 : Plot_Graph.color22 = color22
        Plot_Graph.color31 = color31 : Plot_Graph.color32 = color32
        Plot_Graph.color41 = color41 : Plot_Graph.color42 = color42 : Plot_Graph.color43 = color43
        Plot_Graph.color51 = color51 : Plot_Graph.color52 = color52
        ' Timer1 on a form reached through My.Forms is started only on this path. The Cancel path
        ' does not start it.
        My.Forms.Mr_Smith.Timer1.Start()
        ' Close runs first, then Dispose releases the form and its ColorDialog. The Shared staging
        ' fields outlive the instance but are reloaded on the next Load.
        Me.Close() : Me.Dispose()
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub Cansel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles Cansel_Button.Click
        ' Leaves Plot_Graph untouched, so every pick made in this session is dropped.
        Me.Close() : Me.Dispose()
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub CHG_FreqMkr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CHG_FreqMkr.Click
        ' Declared after the OK and Cancel handlers but follows the same pattern, feeding color52
        ' and so Panel_FrqMarker.
        ColorDialog1.Color = color52 ' 初期値はパラメータ設定値
        ColorDialog1.ShowDialog()
        color52 = ColorDialog1.Color
        Call SetColorPanel()                    ' パラメータパネル色設定
    End Sub
End Class
'----------------------------------------------------------------------------------------------------------------------------
