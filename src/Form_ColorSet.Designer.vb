<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_ColorSet
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel_Zchart As System.Windows.Forms.Panel
    Friend WithEvents CHG_Zchart As System.Windows.Forms.Button
    Friend WithEvents CHG_Ychart As System.Windows.Forms.Button
    Friend WithEvents Panel_Ychart As System.Windows.Forms.Panel
    Friend WithEvents GHG_RXGB As System.Windows.Forms.Button
    Friend WithEvents Panel_RXGBcsr As System.Windows.Forms.Panel
    Friend WithEvents CHG_Conj As System.Windows.Forms.Button
    Friend WithEvents Panel_ConjCsr As System.Windows.Forms.Panel
    Friend WithEvents CHG_SWRCsr As System.Windows.Forms.Button
    Friend WithEvents Panel_SWRCsr As System.Windows.Forms.Panel
    Friend WithEvents CHG_QCsr As System.Windows.Forms.Button
    Friend WithEvents Panel_Qcsr As System.Windows.Forms.Panel
    Friend WithEvents CHG_FrqLocus As System.Windows.Forms.Button
    Friend WithEvents Panel_FrqLocus As System.Windows.Forms.Panel
    Friend WithEvents CHG_ImpCsr As System.Windows.Forms.Button
    Friend WithEvents Panel_ImpCsr As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cansel_Button As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents CHG_FreqMkr As Button
    Friend WithEvents Panel_FrqMarker As Panel
    Friend WithEvents Label9 As Label
    Friend WithEvents ToolTip1 As ToolTip

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_ColorSet))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel_Zchart = New System.Windows.Forms.Panel()
        Me.CHG_Zchart = New System.Windows.Forms.Button()
        Me.CHG_Ychart = New System.Windows.Forms.Button()
        Me.Panel_Ychart = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GHG_RXGB = New System.Windows.Forms.Button()
        Me.Panel_RXGBcsr = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CHG_Conj = New System.Windows.Forms.Button()
        Me.Panel_ConjCsr = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CHG_SWRCsr = New System.Windows.Forms.Button()
        Me.Panel_SWRCsr = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CHG_QCsr = New System.Windows.Forms.Button()
        Me.Panel_Qcsr = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CHG_FrqLocus = New System.Windows.Forms.Button()
        Me.Panel_FrqLocus = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CHG_ImpCsr = New System.Windows.Forms.Button()
        Me.Panel_ImpCsr = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cansel_Button = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.CHG_FreqMkr = New System.Windows.Forms.Button()
        Me.Panel_FrqMarker = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "インピーダンスチャート"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel_Zchart
        '
        Me.Panel_Zchart.BackColor = System.Drawing.Color.Green
        Me.Panel_Zchart.Location = New System.Drawing.Point(144, 8)
        Me.Panel_Zchart.Name = "Panel_Zchart"
        Me.Panel_Zchart.Size = New System.Drawing.Size(56, 24)
        Me.Panel_Zchart.TabIndex = 1
        '
        'CHG_Zchart
        '
        Me.CHG_Zchart.Location = New System.Drawing.Point(208, 8)
        Me.CHG_Zchart.Name = "CHG_Zchart"
        Me.CHG_Zchart.Size = New System.Drawing.Size(56, 24)
        Me.CHG_Zchart.TabIndex = 2
        Me.CHG_Zchart.Text = "変更"
        Me.ToolTip1.SetToolTip(Me.CHG_Zchart, "インピーダンスチャートの表示色を変更します")
        '
        'CHG_Ychart
        '
        Me.CHG_Ychart.Location = New System.Drawing.Point(208, 36)
        Me.CHG_Ychart.Name = "CHG_Ychart"
        Me.CHG_Ychart.Size = New System.Drawing.Size(56, 24)
        Me.CHG_Ychart.TabIndex = 5
        Me.CHG_Ychart.Text = "変更"
        Me.ToolTip1.SetToolTip(Me.CHG_Ychart, "アドミッタンスチャートの表示色を変更します")
        '
        'Panel_Ychart
        '
        Me.Panel_Ychart.BackColor = System.Drawing.Color.Green
        Me.Panel_Ychart.Location = New System.Drawing.Point(144, 36)
        Me.Panel_Ychart.Name = "Panel_Ychart"
        Me.Panel_Ychart.Size = New System.Drawing.Size(56, 24)
        Me.Panel_Ychart.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(24, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 24)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "アドミッタンスチャート"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GHG_RXGB
        '
        Me.GHG_RXGB.Location = New System.Drawing.Point(208, 64)
        Me.GHG_RXGB.Name = "GHG_RXGB"
        Me.GHG_RXGB.Size = New System.Drawing.Size(56, 24)
        Me.GHG_RXGB.TabIndex = 8
        Me.GHG_RXGB.Text = "変更"
        Me.ToolTip1.SetToolTip(Me.GHG_RXGB, "Constant R,Constant X,Constant G, Constant Bの各カーソル表示色を変更します")
        '
        'Panel_RXGBcsr
        '
        Me.Panel_RXGBcsr.BackColor = System.Drawing.Color.Green
        Me.Panel_RXGBcsr.Location = New System.Drawing.Point(144, 64)
        Me.Panel_RXGBcsr.Name = "Panel_RXGBcsr"
        Me.Panel_RXGBcsr.Size = New System.Drawing.Size(56, 24)
        Me.Panel_RXGBcsr.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 24)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "定R,X,G,Bカーソル"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CHG_Conj
        '
        Me.CHG_Conj.Location = New System.Drawing.Point(208, 92)
        Me.CHG_Conj.Name = "CHG_Conj"
        Me.CHG_Conj.Size = New System.Drawing.Size(56, 24)
        Me.CHG_Conj.TabIndex = 11
        Me.CHG_Conj.Text = "変更"
        Me.ToolTip1.SetToolTip(Me.CHG_Conj, "複素共役マーカ（周波数軌跡）の表示色を変更します")
        '
        'Panel_ConjCsr
        '
        Me.Panel_ConjCsr.BackColor = System.Drawing.Color.Green
        Me.Panel_ConjCsr.Location = New System.Drawing.Point(144, 92)
        Me.Panel_ConjCsr.Name = "Panel_ConjCsr"
        Me.Panel_ConjCsr.Size = New System.Drawing.Size(56, 24)
        Me.Panel_ConjCsr.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(24, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 24)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "複素共役カーソル"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CHG_SWRCsr
        '
        Me.CHG_SWRCsr.Location = New System.Drawing.Point(208, 120)
        Me.CHG_SWRCsr.Name = "CHG_SWRCsr"
        Me.CHG_SWRCsr.Size = New System.Drawing.Size(56, 24)
        Me.CHG_SWRCsr.TabIndex = 14
        Me.CHG_SWRCsr.Text = "変更"
        Me.ToolTip1.SetToolTip(Me.CHG_SWRCsr, "SWRカーソルの表示色を変更する")
        '
        'Panel_SWRCsr
        '
        Me.Panel_SWRCsr.BackColor = System.Drawing.Color.Green
        Me.Panel_SWRCsr.Location = New System.Drawing.Point(144, 120)
        Me.Panel_SWRCsr.Name = "Panel_SWRCsr"
        Me.Panel_SWRCsr.Size = New System.Drawing.Size(56, 24)
        Me.Panel_SWRCsr.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(24, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 24)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "定SWRカーソル"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CHG_QCsr
        '
        Me.CHG_QCsr.Location = New System.Drawing.Point(208, 148)
        Me.CHG_QCsr.Name = "CHG_QCsr"
        Me.CHG_QCsr.Size = New System.Drawing.Size(56, 24)
        Me.CHG_QCsr.TabIndex = 17
        Me.CHG_QCsr.Text = "変更"
        Me.ToolTip1.SetToolTip(Me.CHG_QCsr, "定Qカーソルの表示色を変更します")
        '
        'Panel_Qcsr
        '
        Me.Panel_Qcsr.BackColor = System.Drawing.Color.Green
        Me.Panel_Qcsr.Location = New System.Drawing.Point(144, 148)
        Me.Panel_Qcsr.Name = "Panel_Qcsr"
        Me.Panel_Qcsr.Size = New System.Drawing.Size(56, 24)
        Me.Panel_Qcsr.TabIndex = 16
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(24, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 24)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "定Qカーソル"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CHG_FrqLocus
        '
        Me.CHG_FrqLocus.Location = New System.Drawing.Point(208, 204)
        Me.CHG_FrqLocus.Name = "CHG_FrqLocus"
        Me.CHG_FrqLocus.Size = New System.Drawing.Size(56, 24)
        Me.CHG_FrqLocus.TabIndex = 20
        Me.CHG_FrqLocus.Text = "変更"
        Me.ToolTip1.SetToolTip(Me.CHG_FrqLocus, "周波数トレース軌跡の表示色を変更します")
        '
        'Panel_FrqLocus
        '
        Me.Panel_FrqLocus.BackColor = System.Drawing.Color.Green
        Me.Panel_FrqLocus.Location = New System.Drawing.Point(144, 204)
        Me.Panel_FrqLocus.Name = "Panel_FrqLocus"
        Me.Panel_FrqLocus.Size = New System.Drawing.Size(56, 24)
        Me.Panel_FrqLocus.TabIndex = 19
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(24, 204)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 24)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "周波数軌跡"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CHG_ImpCsr
        '
        Me.CHG_ImpCsr.Location = New System.Drawing.Point(208, 176)
        Me.CHG_ImpCsr.Name = "CHG_ImpCsr"
        Me.CHG_ImpCsr.Size = New System.Drawing.Size(56, 24)
        Me.CHG_ImpCsr.TabIndex = 23
        Me.CHG_ImpCsr.Text = "変更"
        Me.ToolTip1.SetToolTip(Me.CHG_ImpCsr, "ファイルからインポートしたカーソルの表示色を変更します")
        '
        'Panel_ImpCsr
        '
        Me.Panel_ImpCsr.BackColor = System.Drawing.Color.Green
        Me.Panel_ImpCsr.Location = New System.Drawing.Point(144, 176)
        Me.Panel_ImpCsr.Name = "Panel_ImpCsr"
        Me.Panel_ImpCsr.Size = New System.Drawing.Size(56, 24)
        Me.Panel_ImpCsr.TabIndex = 22
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(24, 176)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 24)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "インポートカーソル"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(74, 272)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(64, 24)
        Me.OK_Button.TabIndex = 24
        Me.OK_Button.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.OK_Button, "変更を反映して戻ります")
        '
        'Cansel_Button
        '
        Me.Cansel_Button.Location = New System.Drawing.Point(154, 272)
        Me.Cansel_Button.Name = "Cansel_Button"
        Me.Cansel_Button.Size = New System.Drawing.Size(64, 24)
        Me.Cansel_Button.TabIndex = 25
        Me.Cansel_Button.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.Cansel_Button, "変更をキャンセルして戻ります")
        '
        'CHG_FreqMkr
        '
        Me.CHG_FreqMkr.Location = New System.Drawing.Point(208, 232)
        Me.CHG_FreqMkr.Name = "CHG_FreqMkr"
        Me.CHG_FreqMkr.Size = New System.Drawing.Size(56, 24)
        Me.CHG_FreqMkr.TabIndex = 28
        Me.CHG_FreqMkr.Text = "変更"
        Me.ToolTip1.SetToolTip(Me.CHG_FreqMkr, "周波数トレースのマーカ（代表周波数以外）の表示色を変更します")
        '
        'Panel_FrqMarker
        '
        Me.Panel_FrqMarker.BackColor = System.Drawing.Color.Green
        Me.Panel_FrqMarker.Location = New System.Drawing.Point(144, 232)
        Me.Panel_FrqMarker.Name = "Panel_FrqMarker"
        Me.Panel_FrqMarker.Size = New System.Drawing.Size(56, 24)
        Me.Panel_FrqMarker.TabIndex = 27
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(24, 232)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 24)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "非選択の周波数マーカ"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Form_ColorSet
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(292, 301)
        Me.Controls.Add(Me.CHG_FreqMkr)
        Me.Controls.Add(Me.Panel_FrqMarker)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Cansel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.CHG_ImpCsr)
        Me.Controls.Add(Me.Panel_ImpCsr)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.CHG_FrqLocus)
        Me.Controls.Add(Me.Panel_FrqLocus)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CHG_QCsr)
        Me.Controls.Add(Me.Panel_Qcsr)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CHG_SWRCsr)
        Me.Controls.Add(Me.Panel_SWRCsr)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CHG_Conj)
        Me.Controls.Add(Me.Panel_ConjCsr)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GHG_RXGB)
        Me.Controls.Add(Me.Panel_RXGBcsr)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CHG_Ychart)
        Me.Controls.Add(Me.Panel_Ychart)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CHG_Zchart)
        Me.Controls.Add(Me.Panel_Zchart)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_ColorSet"
        Me.ShowIcon = False
        Me.Text = "色の選択"
        Me.ResumeLayout(False)

    End Sub
End Class
