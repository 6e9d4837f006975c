'------------------------------------------------------------------------------
' Strongly typed access to My Project\Resources.resx (placeholder images).
'------------------------------------------------------------------------------
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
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

        Friend ReadOnly Property logo_new() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logo_new"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property image() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("image"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
