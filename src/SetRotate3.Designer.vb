<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetRotate3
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Marker As System.Windows.Forms.Label
    Friend WithEvents SimbolSP As System.Windows.Forms.Label
    Friend WithEvents Unit As System.Windows.Forms.Label
    Friend WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    Friend WithEvents VScroll2 As System.Windows.Forms.VScrollBar
    Friend WithEvents Length As System.Windows.Forms.Label
    Friend WithEvents LineImpedance As System.Windows.Forms.Label
    Friend WithEvents LineUnit As System.Windows.Forms.Label
    Friend WithEvents CanselButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents SetButton As System.Windows.Forms.Button
    Friend WithEvents ElementValueZL As System.Windows.Forms.TextBox
    Friend WithEvents ElementValueLn As System.Windows.Forms.TextBox
    Friend WithEvents SetEp As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Ep As System.Windows.Forms.Label

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetRotate3))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Marker = New System.Windows.Forms.Label()
        Me.SimbolSP = New System.Windows.Forms.Label()
        Me.ElementValueZL = New System.Windows.Forms.TextBox()
        Me.Unit = New System.Windows.Forms.Label()
        Me.SetButton = New System.Windows.Forms.Button()
        Me.CanselButton = New System.Windows.Forms.Button()
        Me.VScroll1 = New System.Windows.Forms.VScrollBar()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.VScroll2 = New System.Windows.Forms.VScrollBar()
        Me.ElementValueLn = New System.Windows.Forms.TextBox()
        Me.Length = New System.Windows.Forms.Label()
        Me.LineImpedance = New System.Windows.Forms.Label()
        Me.LineUnit = New System.Windows.Forms.Label()
        Me.SetEp = New System.Windows.Forms.GroupBox()
        Me.Ep = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SetEp.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Starting position"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Marker
        '
        Me.Marker.Location = New System.Drawing.Point(24, 24)
        Me.Marker.Name = "Marker"
        Me.Marker.Size = New System.Drawing.Size(144, 23)
        Me.Marker.TabIndex = 2
        Me.Marker.Text = "Label1"
        Me.Marker.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SimbolSP
        '
        Me.SimbolSP.Location = New System.Drawing.Point(24, 48)
        Me.SimbolSP.Name = "SimbolSP"
        Me.SimbolSP.Size = New System.Drawing.Size(144, 23)
        Me.SimbolSP.TabIndex = 3
        Me.SimbolSP.Text = "Label3"
        Me.SimbolSP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ElementValueZL
        '
        Me.ElementValueZL.Location = New System.Drawing.Point(128, 72)
        Me.ElementValueZL.Name = "ElementValueZL"
        Me.ElementValueZL.Size = New System.Drawing.Size(64, 19)
        Me.ElementValueZL.TabIndex = 1
        Me.ElementValueZL.Text = "Text1"
        Me.ElementValueZL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ElementValueZL, "線路の特性インピーダンスを入力します")
        '
        'Unit
        '
        Me.Unit.Location = New System.Drawing.Point(208, 96)
        Me.Unit.Name = "Unit"
        Me.Unit.Size = New System.Drawing.Size(24, 23)
        Me.Unit.TabIndex = 5
        Me.Unit.Text = "m"
        Me.Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SetButton
        '
        Me.SetButton.Location = New System.Drawing.Point(8, 120)
        Me.SetButton.Name = "SetButton"
        Me.SetButton.Size = New System.Drawing.Size(75, 23)
        Me.SetButton.TabIndex = 3
        Me.SetButton.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.SetButton, "値を接続します")
        '
        'CanselButton
        '
        Me.CanselButton.Location = New System.Drawing.Point(168, 120)
        Me.CanselButton.Name = "CanselButton"
        Me.CanselButton.Size = New System.Drawing.Size(75, 23)
        Me.CanselButton.TabIndex = 5
        Me.CanselButton.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.CanselButton, "接続をキャンセルします")
        '
        'VScroll1
        '
        Me.VScroll1.Location = New System.Drawing.Point(192, 69)
        Me.VScroll1.Maximum = 10000
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(16, 24)
        Me.VScroll1.TabIndex = 8
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(88, 120)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(75, 23)
        Me.CloseButton.TabIndex = 4
        Me.CloseButton.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.CloseButton, "接続を確定します")
        '
        'VScroll2
        '
        Me.VScroll2.Location = New System.Drawing.Point(192, 93)
        Me.VScroll2.Maximum = 10000
        Me.VScroll2.Name = "VScroll2"
        Me.VScroll2.Size = New System.Drawing.Size(16, 24)
        Me.VScroll2.TabIndex = 11
        '
        'ElementValueLn
        '
        Me.ElementValueLn.Location = New System.Drawing.Point(128, 96)
        Me.ElementValueLn.Name = "ElementValueLn"
        Me.ElementValueLn.Size = New System.Drawing.Size(64, 19)
        Me.ElementValueLn.TabIndex = 2
        Me.ElementValueLn.Text = "Text1"
        Me.ElementValueLn.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ElementValueLn, "線路の長さを設定します")
        '
        'Length
        '
        Me.Length.Location = New System.Drawing.Point(80, 96)
        Me.Length.Name = "Length"
        Me.Length.Size = New System.Drawing.Size(40, 23)
        Me.Length.TabIndex = 12
        Me.Length.Text = "Length"
        Me.Length.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LineImpedance
        '
        Me.LineImpedance.Location = New System.Drawing.Point(24, 72)
        Me.LineImpedance.Name = "LineImpedance"
        Me.LineImpedance.Size = New System.Drawing.Size(96, 23)
        Me.LineImpedance.TabIndex = 13
        Me.LineImpedance.Text = "Line impedance"
        Me.LineImpedance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LineUnit
        '
        Me.LineUnit.Location = New System.Drawing.Point(208, 72)
        Me.LineUnit.Name = "LineUnit"
        Me.LineUnit.Size = New System.Drawing.Size(24, 23)
        Me.LineUnit.TabIndex = 14
        Me.LineUnit.Text = "Ω"
        Me.LineUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SetEp
        '
        Me.SetEp.Controls.Add(Me.Ep)
        Me.SetEp.Controls.Add(Me.Label2)
        Me.SetEp.Location = New System.Drawing.Point(168, 12)
        Me.SetEp.Name = "SetEp"
        Me.SetEp.Size = New System.Drawing.Size(80, 52)
        Me.SetEp.TabIndex = 15
        Me.SetEp.TabStop = False
        Me.SetEp.Text = "Dielectric constant"
        '
        'Ep
        '
        Me.Ep.Location = New System.Drawing.Point(40, 32)
        Me.Ep.Name = "Ep"
        Me.Ep.Size = New System.Drawing.Size(32, 12)
        Me.Ep.TabIndex = 2
        Me.Ep.Text = "Label3"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Symbol", 11.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "e="
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label2, "線路の実効流電率で、起動画面から設定した値です")
        '
        'SetRotate3
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(256, 149)
        Me.ControlBox = False
        Me.Controls.Add(Me.SetEp)
        Me.Controls.Add(Me.LineUnit)
        Me.Controls.Add(Me.LineImpedance)
        Me.Controls.Add(Me.Length)
        Me.Controls.Add(Me.VScroll2)
        Me.Controls.Add(Me.ElementValueLn)
        Me.Controls.Add(Me.ElementValueZL)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.VScroll1)
        Me.Controls.Add(Me.CanselButton)
        Me.Controls.Add(Me.SetButton)
        Me.Controls.Add(Me.Unit)
        Me.Controls.Add(Me.SimbolSP)
        Me.Controls.Add(Me.Marker)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetRotate3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Rotate3"
        Me.ToolTip1.SetToolTip(Me, "選択したマーカに線路を接続します")
        Me.SetEp.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
