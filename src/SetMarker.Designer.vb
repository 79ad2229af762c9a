<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetMarker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetMarker))
        Me.Cansel_Button = New System.Windows.Forms.Button()
        Me.OK_button = New System.Windows.Forms.Button()
        Me.j = New System.Windows.Forms.Label()
        Me.Unit = New System.Windows.Forms.Label()
        Me.ZIm = New System.Windows.Forms.TextBox()
        Me.ZRe = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Zvalue = New System.Windows.Forms.Label()
        Me.Comment = New System.Windows.Forms.Label()
        Me.frequency = New System.Windows.Forms.ListBox()
        Me.MkNum = New System.Windows.Forms.Label()
        Me.SET_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Cansel_Button
        '
        Me.Cansel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cansel_Button.Location = New System.Drawing.Point(165, 129)
        Me.Cansel_Button.Name = "Cansel_Button"
        Me.Cansel_Button.Size = New System.Drawing.Size(56, 20)
        Me.Cansel_Button.TabIndex = 20
        Me.Cansel_Button.Text = "Cancel"
        '
        'OK_button
        '
        Me.OK_button.Location = New System.Drawing.Point(101, 129)
        Me.OK_button.Name = "OK_button"
        Me.OK_button.Size = New System.Drawing.Size(56, 20)
        Me.OK_button.TabIndex = 19
        Me.OK_button.Text = "OK"
        '
        'j
        '
        Me.j.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.j.Location = New System.Drawing.Point(91, 26)
        Me.j.Name = "j"
        Me.j.Size = New System.Drawing.Size(20, 16)
        Me.j.TabIndex = 42
        Me.j.Text = "+j"
        Me.j.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Unit
        '
        Me.Unit.Location = New System.Drawing.Point(157, 26)
        Me.Unit.Name = "Unit"
        Me.Unit.Size = New System.Drawing.Size(36, 16)
        Me.Unit.TabIndex = 41
        Me.Unit.Text = "Ω"
        '
        'ZIm
        '
        Me.ZIm.Location = New System.Drawing.Point(112, 22)
        Me.ZIm.Name = "ZIm"
        Me.ZIm.Size = New System.Drawing.Size(42, 19)
        Me.ZIm.TabIndex = 2
        Me.ZIm.Text = "TextBox2"
        Me.ZIm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ZRe
        '
        Me.ZRe.Location = New System.Drawing.Point(48, 22)
        Me.ZRe.Name = "ZRe"
        Me.ZRe.Size = New System.Drawing.Size(42, 19)
        Me.ZRe.TabIndex = 1
        Me.ZRe.Text = "TextBox1"
        Me.ZRe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(14, 13)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "@"
        '
        'Zvalue
        '
        Me.Zvalue.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Zvalue.Location = New System.Drawing.Point(48, 22)
        Me.Zvalue.Name = "Zvalue"
        Me.Zvalue.Size = New System.Drawing.Size(104, 16)
        Me.Zvalue.TabIndex = 37
        Me.Zvalue.Text = "Label2"
        '
        'Comment
        '
        Me.Comment.Location = New System.Drawing.Point(4, 6)
        Me.Comment.Name = "Comment"
        Me.Comment.Size = New System.Drawing.Size(223, 16)
        Me.Comment.TabIndex = 36
        Me.Comment.Text = "周波数を選択して下さい"
        '
        'frequency
        '
        Me.frequency.ItemHeight = 12
        Me.frequency.Location = New System.Drawing.Point(29, 47)
        Me.frequency.Name = "frequency"
        Me.frequency.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.frequency.Size = New System.Drawing.Size(198, 76)
        Me.frequency.TabIndex = 3
        '
        'MkNum
        '
        Me.MkNum.Location = New System.Drawing.Point(8, 24)
        Me.MkNum.Name = "MkNum"
        Me.MkNum.Size = New System.Drawing.Size(32, 16)
        Me.MkNum.TabIndex = 43
        Me.MkNum.Text = "No."
        '
        'SET_Button
        '
        Me.SET_Button.Location = New System.Drawing.Point(38, 129)
        Me.SET_Button.Name = "SET_Button"
        Me.SET_Button.Size = New System.Drawing.Size(56, 20)
        Me.SET_Button.TabIndex = 44
        Me.SET_Button.Text = "Enter"
        '
        'SetMarker
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(256, 155)
        Me.ControlBox = False
        Me.Controls.Add(Me.SET_Button)
        Me.Controls.Add(Me.MkNum)
        Me.Controls.Add(Me.frequency)
        Me.Controls.Add(Me.j)
        Me.Controls.Add(Me.Unit)
        Me.Controls.Add(Me.ZIm)
        Me.Controls.Add(Me.ZRe)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Zvalue)
        Me.Controls.Add(Me.Comment)
        Me.Controls.Add(Me.Cansel_Button)
        Me.Controls.Add(Me.OK_button)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetMarker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "マーカ周波数設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Cansel_Button As System.Windows.Forms.Button
    Friend WithEvents OK_button As System.Windows.Forms.Button
    Friend WithEvents j As System.Windows.Forms.Label
    Friend WithEvents Unit As System.Windows.Forms.Label
    Friend WithEvents ZIm As System.Windows.Forms.TextBox
    Friend WithEvents ZRe As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Zvalue As System.Windows.Forms.Label
    Friend WithEvents Comment As System.Windows.Forms.Label
    Friend WithEvents frequency As System.Windows.Forms.ListBox
    Friend WithEvents SET_Button As System.Windows.Forms.Button
    Friend WithEvents MkNum As System.Windows.Forms.Label
End Class
