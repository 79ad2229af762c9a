<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EraseSWR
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
    Friend WithEvents EraseButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents SWRCircleList As System.Windows.Forms.ListBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EraseSWR))
        Me.EraseButton = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SWRCircleList = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'EraseButton
        '
        Me.EraseButton.Location = New System.Drawing.Point(44, 84)
        Me.EraseButton.Name = "EraseButton"
        Me.EraseButton.Size = New System.Drawing.Size(75, 23)
        Me.EraseButton.TabIndex = 2
        Me.EraseButton.Text = "Erase"
        '
        'ExitButton
        '
        Me.ExitButton.Location = New System.Drawing.Point(140, 84)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(75, 23)
        Me.ExitButton.TabIndex = 3
        Me.ExitButton.Text = "Exit"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(41, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 64)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "消去する目盛りを選択してください"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SWRCircleList
        '
        Me.SWRCircleList.ItemHeight = 12
        Me.SWRCircleList.Location = New System.Drawing.Point(144, 9)
        Me.SWRCircleList.Name = "SWRCircleList"
        Me.SWRCircleList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.SWRCircleList.Size = New System.Drawing.Size(73, 64)
        Me.SWRCircleList.TabIndex = 1
        '
        'EraseSWR
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(256, 116)
        Me.ControlBox = False
        Me.Controls.Add(Me.SWRCircleList)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.EraseButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EraseSWR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "EraseSWR"
        Me.ResumeLayout(False)

    End Sub
End Class
