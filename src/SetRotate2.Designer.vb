<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SetRotate2
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    Friend WithEvents J_Length As System.Windows.Forms.Label
    Friend WithEvents SetButton As System.Windows.Forms.Button
    Friend WithEvents CanselButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents ElementValueRe As System.Windows.Forms.TextBox
    Friend WithEvents ElementValueIm As System.Windows.Forms.TextBox
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents VScrollBar2 As System.Windows.Forms.VScrollBar

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetRotate2))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Marker = New System.Windows.Forms.Label()
        Me.SimbolSP = New System.Windows.Forms.Label()
        Me.Unit = New System.Windows.Forms.Label()
        Me.SetButton = New System.Windows.Forms.Button()
        Me.CanselButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.J_Length = New System.Windows.Forms.Label()
        Me.ElementValueRe = New System.Windows.Forms.TextBox()
        Me.ElementValueIm = New System.Windows.Forms.TextBox()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.VScrollBar2 = New System.Windows.Forms.VScrollBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Starting position"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Marker
        '
        Me.Marker.Location = New System.Drawing.Point(24, 32)
        Me.Marker.Name = "Marker"
        Me.Marker.Size = New System.Drawing.Size(192, 23)
        Me.Marker.TabIndex = 2
        Me.Marker.Text = "Label1"
        Me.Marker.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SimbolSP
        '
        Me.SimbolSP.Location = New System.Drawing.Point(24, 56)
        Me.SimbolSP.Name = "SimbolSP"
        Me.SimbolSP.Size = New System.Drawing.Size(192, 23)
        Me.SimbolSP.TabIndex = 3
        Me.SimbolSP.Text = "Label3"
        Me.SimbolSP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Unit
        '
        Me.Unit.Location = New System.Drawing.Point(192, 80)
        Me.Unit.Name = "Unit"
        Me.Unit.Size = New System.Drawing.Size(56, 23)
        Me.Unit.TabIndex = 5
        Me.Unit.Text = "Label2"
        Me.Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SetButton
        '
        Me.SetButton.Location = New System.Drawing.Point(8, 112)
        Me.SetButton.Name = "SetButton"
        Me.SetButton.Size = New System.Drawing.Size(75, 23)
        Me.SetButton.TabIndex = 3
        Me.SetButton.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.SetButton, "値を接続します")
        '
        'CanselButton
        '
        Me.CanselButton.Location = New System.Drawing.Point(168, 112)
        Me.CanselButton.Name = "CanselButton"
        Me.CanselButton.Size = New System.Drawing.Size(75, 23)
        Me.CanselButton.TabIndex = 5
        Me.CanselButton.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.CanselButton, "接続をキャンセルします")
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(88, 112)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(75, 23)
        Me.CloseButton.TabIndex = 4
        Me.CloseButton.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.CloseButton, "接続を確定します")
        '
        'J_Length
        '
        Me.J_Length.Location = New System.Drawing.Point(88, 80)
        Me.J_Length.Name = "J_Length"
        Me.J_Length.Size = New System.Drawing.Size(20, 23)
        Me.J_Length.TabIndex = 12
        Me.J_Length.Text = "+j"
        Me.J_Length.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ElementValueRe
        '
        Me.ElementValueRe.Location = New System.Drawing.Point(8, 80)
        Me.ElementValueRe.Name = "ElementValueRe"
        Me.ElementValueRe.Size = New System.Drawing.Size(64, 19)
        Me.ElementValueRe.TabIndex = 13
        Me.ElementValueRe.Text = "TextBox1"
        Me.ElementValueRe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ElementValueRe, "素子のレジスタンス/コンダクタンスを入力します")
        '
        'ElementValueIm
        '
        Me.ElementValueIm.Location = New System.Drawing.Point(112, 80)
        Me.ElementValueIm.Name = "ElementValueIm"
        Me.ElementValueIm.Size = New System.Drawing.Size(64, 19)
        Me.ElementValueIm.TabIndex = 14
        Me.ElementValueIm.Text = "TextBox1"
        Me.ElementValueIm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ElementValueIm, "素子のリアクタンス/サセプタンスを入力します")
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Location = New System.Drawing.Point(72, 77)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(16, 24)
        Me.VScrollBar1.TabIndex = 15
        '
        'VScrollBar2
        '
        Me.VScrollBar2.Location = New System.Drawing.Point(176, 77)
        Me.VScrollBar2.Name = "VScrollBar2"
        Me.VScrollBar2.Size = New System.Drawing.Size(16, 24)
        Me.VScrollBar2.TabIndex = 16
        '
        'SetRotate2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(256, 149)
        Me.ControlBox = False
        Me.Controls.Add(Me.VScrollBar2)
        Me.Controls.Add(Me.VScrollBar1)
        Me.Controls.Add(Me.ElementValueIm)
        Me.Controls.Add(Me.ElementValueRe)
        Me.Controls.Add(Me.J_Length)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.CanselButton)
        Me.Controls.Add(Me.SetButton)
        Me.Controls.Add(Me.Unit)
        Me.Controls.Add(Me.SimbolSP)
        Me.Controls.Add(Me.Marker)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetRotate2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Rotate2"
        Me.ToolTip1.SetToolTip(Me, "選択したマーカに素子を接続します")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
