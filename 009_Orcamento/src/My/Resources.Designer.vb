' The project's resources (My/Resources.resx): the logo the main window shows (a placeholder).
Namespace My.Resources
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("Orcamento.Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property logo_transp() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logo_transp"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
