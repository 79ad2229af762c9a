<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetCondition
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetCondition))
        Me.OK_button = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.FrqWidth = New System.Windows.Forms.TextBox()
        Me.FrqSweepMode = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PointFrq = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.StpFrq = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CtrFrq = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StaFrq = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Zoj = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ZoImag = New System.Windows.Forms.TextBox()
        Me.ZoReal = New System.Windows.Forms.TextBox()
        Me.Cansel_Button = New System.Windows.Forms.Button()
        Me.SetEp = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Ep = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SetEp.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_button
        '
        Me.OK_button.Location = New System.Drawing.Point(81, 201)
        Me.OK_button.Name = "OK_button"
        Me.OK_button.Size = New System.Drawing.Size(56, 20)
        Me.OK_button.TabIndex = 10
        Me.OK_button.Text = "OK"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.FrqWidth)
        Me.GroupBox1.Controls.Add(Me.FrqSweepMode)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.PointFrq)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.StpFrq)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.CtrFrq)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.StaFrq)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(298, 130)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Frequency"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(275, 65)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(20, 12)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Hz"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(200, 64)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(30, 15)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "Span"
        '
        'FrqWidth
        '
        Me.FrqWidth.Location = New System.Drawing.Point(232, 60)
        Me.FrqWidth.Name = "FrqWidth"
        Me.FrqWidth.Size = New System.Drawing.Size(43, 19)
        Me.FrqWidth.TabIndex = 3
        Me.FrqWidth.Text = "TextBox1"
        Me.ToolTip1.SetToolTip(Me.FrqWidth, "計算する周波数幅を指定します")
        '
        'FrqSweepMode
        '
        Me.FrqSweepMode.Location = New System.Drawing.Point(8, 16)
        Me.FrqSweepMode.Name = "FrqSweepMode"
        Me.FrqSweepMode.Size = New System.Drawing.Size(116, 24)
        Me.FrqSweepMode.TabIndex = 1
        Me.FrqSweepMode.Text = "frequency sweep"
        Me.ToolTip1.SetToolTip(Me.FrqSweepMode, "周波数範囲を指定して計算する場合はチェックします")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(176, 108)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 15)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "1to1601"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 108)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 12)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Number of Point"
        '
        'PointFrq
        '
        Me.PointFrq.Location = New System.Drawing.Point(112, 104)
        Me.PointFrq.Name = "PointFrq"
        Me.PointFrq.Size = New System.Drawing.Size(64, 19)
        Me.PointFrq.TabIndex = 4
        Me.PointFrq.Text = "TextBox1"
        Me.ToolTip1.SetToolTip(Me.PointFrq, "計算点数を指定します（奇数）")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(176, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 12)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Hz"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 12)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Stop Frequency"
        '
        'StpFrq
        '
        Me.StpFrq.Location = New System.Drawing.Point(112, 80)
        Me.StpFrq.Name = "StpFrq"
        Me.StpFrq.Size = New System.Drawing.Size(64, 19)
        Me.StpFrq.TabIndex = 6
        Me.StpFrq.Text = "TextBox1"
        Me.ToolTip1.SetToolTip(Me.StpFrq, "計算する最高周波数を指定します")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(176, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 12)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Hz"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 12)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Center Frequency"
        '
        'CtrFrq
        '
        Me.CtrFrq.Location = New System.Drawing.Point(112, 60)
        Me.CtrFrq.Name = "CtrFrq"
        Me.CtrFrq.Size = New System.Drawing.Size(64, 19)
        Me.CtrFrq.TabIndex = 2
        Me.CtrFrq.Text = "TextBox1"
        Me.ToolTip1.SetToolTip(Me.CtrFrq, "計算する周波数（中央値）を指定します")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(176, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 12)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Hz"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 12)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Start Frequency"
        '
        'StaFrq
        '
        Me.StaFrq.Location = New System.Drawing.Point(112, 40)
        Me.StaFrq.Name = "StaFrq"
        Me.StaFrq.Size = New System.Drawing.Size(64, 19)
        Me.StaFrq.TabIndex = 5
        Me.StaFrq.Text = "TextBox1"
        Me.ToolTip1.SetToolTip(Me.StaFrq, "計算する最低周波数を指定します")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Zoj)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.ZoImag)
        Me.GroupBox2.Controls.Add(Me.ZoReal)
        Me.GroupBox2.Location = New System.Drawing.Point(37, 140)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(132, 56)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Z0"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Symbol", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label9.Location = New System.Drawing.Point(112, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(16, 16)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "W"
        '
        'Zoj
        '
        Me.Zoj.Location = New System.Drawing.Point(72, 32)
        Me.Zoj.Name = "Zoj"
        Me.Zoj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Zoj.Size = New System.Drawing.Size(16, 16)
        Me.Zoj.TabIndex = 11
        Me.Zoj.Text = "+j"
        Me.Zoj.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 16)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Z0"
        '
        'ZoImag
        '
        Me.ZoImag.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ZoImag.Location = New System.Drawing.Point(88, 32)
        Me.ZoImag.Name = "ZoImag"
        Me.ZoImag.Size = New System.Drawing.Size(24, 19)
        Me.ZoImag.TabIndex = 8
        Me.ZoImag.Text = "0"
        Me.ZoImag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ZoImag, "正規化インピーダンスを指定します（通常はゼロ）")
        '
        'ZoReal
        '
        Me.ZoReal.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ZoReal.Location = New System.Drawing.Point(32, 32)
        Me.ZoReal.Name = "ZoReal"
        Me.ZoReal.Size = New System.Drawing.Size(32, 19)
        Me.ZoReal.TabIndex = 7
        Me.ZoReal.Text = "50"
        Me.ZoReal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ZoReal, "正規化インピーダンスを設定します")
        '
        'Cansel_Button
        '
        Me.Cansel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cansel_Button.Location = New System.Drawing.Point(165, 201)
        Me.Cansel_Button.Name = "Cansel_Button"
        Me.Cansel_Button.Size = New System.Drawing.Size(56, 20)
        Me.Cansel_Button.TabIndex = 11
        Me.Cansel_Button.Text = "Cancel"
        '
        'SetEp
        '
        Me.SetEp.Controls.Add(Me.Label11)
        Me.SetEp.Controls.Add(Me.Ep)
        Me.SetEp.Location = New System.Drawing.Point(173, 140)
        Me.SetEp.Name = "SetEp"
        Me.SetEp.Size = New System.Drawing.Size(87, 56)
        Me.SetEp.TabIndex = 19
        Me.SetEp.TabStop = False
        Me.SetEp.Text = "Dielectric constant"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Symbol", 11.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(8, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 16)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "e="
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Ep
        '
        Me.Ep.Location = New System.Drawing.Point(32, 32)
        Me.Ep.Name = "Ep"
        Me.Ep.Size = New System.Drawing.Size(47, 19)
        Me.Ep.TabIndex = 9
        Me.Ep.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Ep, "線路を接続する場合に短縮率を考慮する必要がある場合は、実効誘電率を指定します")
        '
        'SetCondition
        '
        Me.AcceptButton = Me.OK_button
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.Cansel_Button
        Me.ClientSize = New System.Drawing.Size(306, 225)
        Me.ControlBox = False
        Me.Controls.Add(Me.SetEp)
        Me.Controls.Add(Me.Cansel_Button)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.OK_button)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetCondition"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "周波数とZ0の設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.SetEp.ResumeLayout(False)
        Me.SetEp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents StpFrq As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CtrFrq As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StaFrq As System.Windows.Forms.TextBox
    Friend WithEvents FrqSweepMode As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents OK_button As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Zoj As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ZoImag As System.Windows.Forms.TextBox
    Friend WithEvents ZoReal As System.Windows.Forms.TextBox
    Friend WithEvents Cansel_Button As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PointFrq As System.Windows.Forms.TextBox
    Friend WithEvents SetEp As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents FrqWidth As System.Windows.Forms.TextBox
    Friend WithEvents Ep As System.Windows.Forms.TextBox
End Class
