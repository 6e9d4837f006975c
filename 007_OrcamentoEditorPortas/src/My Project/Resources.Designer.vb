'------------------------------------------------------------------------------
' Strongly typed access to My Project\Resources.resx (placeholder image).
'------------------------------------------------------------------------------
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Orcamento.EditorPortas.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property especial() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("especial"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
