' In namespace Orcamento.Quarovia: there "My" first names Orcamento.Quarovia.My (see MyProject.vb).
Namespace Orcamento.Quarovia.My.Resources

    ''' <summary>
    ''' The project's resources (My Project\Resources.resx): the images the forms read.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property especial() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("especial"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property redcross() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("redcross"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property grafico() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("grafico"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ajax_loader() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ajax_loader"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
