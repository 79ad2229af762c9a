' Declares the form's fields, two flags shared by every instance, and its construction and
' disposal. The constructor runs InitializeComponent once the base form is built. Dispose releases
' the component container before passing control to the base form.
Partial Public Class Mr_Smith
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so every instance of the form sees the same value; it starts True, while the locus
    ''' flag below starts False.
    ''' </summary>
    Public Shared MaskRedraw As Boolean = True
    Public Shared MaskFrqLocusRedraw As Boolean = False

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' The field initializer runs after MyBase.New and before InitializeComponent, so the chart
    ''' object already exists during setup.
    ''' </summary>
    Friend Smith_Chart As New Plot_Graph
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Edit_Marker As System.Windows.Forms.MenuItem


    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only when disposing is True, and is skipped when it is
        ' Nothing.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Reached on every path, so the base form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainWindow As System.Windows.Forms.PictureBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Condition As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImportCsrZ As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents EraseImportCsr As System.Windows.Forms.MenuItem
    Friend WithEvents ImportCsr As System.Windows.Forms.MenuItem
    Friend WithEvents ImportMkr As System.Windows.Forms.MenuItem
    Friend WithEvents ConjugatePoint As System.Windows.Forms.MenuItem
    Friend WithEvents EraseConj As System.Windows.Forms.MenuItem
    Friend WithEvents SelectColor As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ChgCondition As System.Windows.Forms.MenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer

#End Region

End Class
