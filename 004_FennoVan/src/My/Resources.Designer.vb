' The project's resources (My/Resources.resx): the dialog's icons and pictures (placeholders).
Namespace My.Resources
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("FennoVan.Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property

        Private Function Imagem(nome As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(nome), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property AttentionSZ() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("AttentionSZ")
            End Get
        End Property

        Friend ReadOnly Property HardDriveIconX() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("HardDriveIconX")
            End Get
        End Property

        Friend ReadOnly Property Pastadearquivos() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("Pastadearquivos")
            End Get
        End Property

        Friend ReadOnly Property ajax_loader() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("ajax_loader")
            End Get
        End Property

        Friend ReadOnly Property file_icon() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("file_icon")
            End Get
        End Property

        Friend ReadOnly Property folder() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("folder")
            End Get
        End Property

        Friend ReadOnly Property folder_add() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("folder_add")
            End Get
        End Property

        Friend ReadOnly Property icondwg() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("icondwg")
            End Get
        End Property

        Friend ReadOnly Property icone_cloud() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("icone_cloud")
            End Get
        End Property

        Friend ReadOnly Property pesquisar() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("pesquisar")
            End Get
        End Property

        Friend ReadOnly Property sketchup() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("sketchup")
            End Get
        End Property

        Friend ReadOnly Property undo() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("undo")
            End Get
        End Property
    End Module
End Namespace
