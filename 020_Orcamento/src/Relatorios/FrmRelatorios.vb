Imports System.Data.OleDb
Imports BlocosCorte
Imports DaoCorte
Imports EntidadesCorte
Imports FrmCortePlano
Imports System.Windows
Namespace Relatorios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmRelatorios
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    ''' <summary>
    ''' This list is Nothing until code assigns it. Calling Add, Count or any other member before
    ''' then raises NullReferenceException.
    ''' </summary>
    Dim ListaPecasTemp As List(Of Componentes)

End Class
End Namespace
