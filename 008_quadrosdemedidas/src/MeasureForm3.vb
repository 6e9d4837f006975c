' Defines the MeasureForm3 class with one handler bound to its base class's Load event; the
' handler body is empty, so loading runs no added code.
Imports BaseCADCOMPONENT
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.PlottingServices
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports System.Data.OleDb
Imports System.Math
Imports Microsoft.VisualBasic
Public Class MeasureForm3
    ''' <summary>
    ''' Handles MyBase.Load wires this method to run whenever the base class raises Load.
    ''' </summary>
    Private Sub MeasureForm3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub
End Class
