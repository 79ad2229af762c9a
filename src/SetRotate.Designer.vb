<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetRotate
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetRotate))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Marker = New System.Windows.Forms.Label()
        Me.SimbolSP = New System.Windows.Forms.Label()
        Me.ElementValue = New System.Windows.Forms.TextBox()
        Me.Unit = New System.Windows.Forms.Label()
        Me.SetButton = New System.Windows.Forms.Button()
        Me.CanselButton = New System.Windows.Forms.Button()
        Me.VScroll1 = New System.Windows.Forms.VScrollBar()
        Me.CloseButton = New System.Windows.Forms.Button()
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
        Me.Marker.TabIndex = 11
        Me.Marker.Text = "Label1"
        Me.Marker.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SimbolSP
        '
        Me.SimbolSP.Location = New System.Drawing.Point(24, 56)
        Me.SimbolSP.Name = "SimbolSP"
        Me.SimbolSP.Size = New System.Drawing.Size(192, 23)
        Me.SimbolSP.TabIndex = 12
        Me.SimbolSP.Text = "Label3"
        Me.SimbolSP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ElementValue
        '
        Me.ElementValue.Location = New System.Drawing.Point(88, 80)
        Me.ElementValue.Name = "ElementValue"
        Me.ElementValue.Size = New System.Drawing.Size(64, 19)
        Me.ElementValue.TabIndex = 1
        Me.ElementValue.Text = "Text1"
        Me.ElementValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ElementValue, "接続する値を設定します")
        '
        'Unit
        '
        Me.Unit.Location = New System.Drawing.Point(176, 80)
        Me.Unit.Name = "Unit"
        Me.Unit.Size = New System.Drawing.Size(56, 23)
        Me.Unit.TabIndex = 14
        Me.Unit.Text = "Label2"
        Me.Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SetButton
        '
        Me.SetButton.Location = New System.Drawing.Point(8, 112)
        Me.SetButton.Name = "SetButton"
        Me.SetButton.Size = New System.Drawing.Size(75, 23)
        Me.SetButton.TabIndex = 2
        Me.SetButton.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.SetButton, "入力した値を接続します")
        '
        'CanselButton
        '
        Me.CanselButton.Location = New System.Drawing.Point(168, 112)
        Me.CanselButton.Name = "CanselButton"
        Me.CanselButton.Size = New System.Drawing.Size(75, 23)
        Me.CanselButton.TabIndex = 4
        Me.CanselButton.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.CanselButton, "接続を中止します")
        '
        'VScroll1
        '
        Me.VScroll1.Location = New System.Drawing.Point(152, 77)
        Me.VScroll1.Minimum = 1
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(16, 24)
        Me.VScroll1.TabIndex = 13
        Me.VScroll1.Value = 100
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(88, 112)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(75, 23)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.CloseButton, "接続を確定します")
        '
        'SetRotate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(256, 149)
        Me.ControlBox = False
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.VScroll1)
        Me.Controls.Add(Me.CanselButton)
        Me.Controls.Add(Me.SetButton)
        Me.Controls.Add(Me.Unit)
        Me.Controls.Add(Me.ElementValue)
        Me.Controls.Add(Me.SimbolSP)
        Me.Controls.Add(Me.Marker)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetRotate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Rotate"
        Me.ToolTip1.SetToolTip(Me, "選択したマーカに新しい素子を接続します")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Marker As System.Windows.Forms.Label
    Friend WithEvents SimbolSP As System.Windows.Forms.Label
    Friend WithEvents ElementValue As System.Windows.Forms.TextBox
    Friend WithEvents Unit As System.Windows.Forms.Label
    Friend WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    Friend WithEvents SetButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CanselButton As System.Windows.Forms.Button
End Class
