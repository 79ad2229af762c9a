Namespace My.Resources
    'My.Resources: スプラッシュとバージョン情報の背景画像
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Mr_Smith_ver3.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Icon4_3m() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Icon4_3m"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Icon4_4m() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Icon4_4m"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
