Namespace My.Resources

    '厳密に型指定されたリソース クラス: メニューとツールバーの画像
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ADUserListMaker.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property close() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property db_connect() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("db_connect"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property notice() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("notice"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("save"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
