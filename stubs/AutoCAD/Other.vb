' Stand-ins for the smaller AutoCAD namespaces the suite imports: Internal (Utils.SelectObjects),
' and Interop, Interop.Common, Windows, GraphicsSystem, PlottingServices, Customization and
' Autodesk.Windows, which the code imports without using (one placeholder type each, so the
' namespaces exist).
Imports Autodesk.AutoCAD.DatabaseServices

Namespace Autodesk.AutoCAD.Internal
    Public NotInheritable Class Utils
        Private Sub New()
        End Sub
        ''' <summary>Selects the objects on screen; the stand-in keeps no pick-first set.</summary>
        Public Shared Sub SelectObjects(ids As ObjectId())
        End Sub
        Public Shared Sub SetFocusToDwgView()
        End Sub
        Public Shared Sub PostCommandPrompt()
        End Sub
    End Class
End Namespace

Namespace Autodesk.AutoCAD.Interop
    Public Interface AcadApplication
    End Interface
    Public Interface AcadDocument
    End Interface
End Namespace

Namespace Autodesk.AutoCAD.Interop.Common
    Public Interface AcadEntity
    End Interface
End Namespace

Namespace Autodesk.AutoCAD.Windows
    Public Class PaletteSet
    End Class
End Namespace

Namespace Autodesk.AutoCAD.GraphicsSystem
    Public Class KernelDescriptor
    End Class
End Namespace

Namespace Autodesk.AutoCAD.PlottingServices
    Public Class PlotFactory
    End Class
End Namespace

Namespace Autodesk.AutoCAD.Customization
    Public Class CustomizationSection
    End Class
End Namespace

Namespace Autodesk.Windows
    Public Class ComponentManager
    End Class
End Namespace
