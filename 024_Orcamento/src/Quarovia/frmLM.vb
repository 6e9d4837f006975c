' Holds the designer half of the frmLM form: the grid text columns it exposes, the fields its
' other partial code shares, and its construction and teardown. The constructor runs
' InitializeComponent before anything else. Disposal releases the component container and then
' always passes control to the base form.
Imports Quarovia
Imports System.IO
Imports System.Dynamic
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application 'Importação do Namespace da Automação para ACAD

Namespace Quarovia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents, so event handlers elsewhere in the class can attach to these columns
    ''' with Handles clauses.
    ''' </summary>
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents porta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents modulo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cRevBordasPt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cEditedpt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents f1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents f2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents f3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents f4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cRevBordas As DataGridViewTextBoxColumn
    Friend WithEvents cBorda2 As DataGridViewTextBoxColumn
    Friend WithEvents cEdited As DataGridViewTextBoxColumn

#Region "Variaveis Globais"

    ''' <summary>
    ''' None of these fields is initialised here, so the integers start at zero and the arrays and
    ''' the writer start as Nothing until another member sets them.
    ''' </summary>
    Dim loadd As Integer
    Dim frmv2 As Integer
    Dim contlista() As String
    Dim contlista2() As String
    Dim contlista3() As String
    Dim log As StreamWriter
#End Region

    Dim flagSelect As Boolean = False 'Controla o MessageFilter para presevar a seleção Temporaria GraphView    
    Dim flagSelectMod As Boolean = False 'MessageFilter
    Dim linha As String 'Itera as linhas 
    Dim linhas As String()
    Dim flagChkRotar As Boolean = False

    Dim NewHandle As String = Nothing
    ''' <summary>
    ''' Typed as this same form class and starts as Nothing.
    ''' </summary>
    Dim r As frmLM
    Dim frmAT As FrmLoading
    ''' <summary>
    ''' Text made of parenthesised code,value pairs that stops right after the 1000 entry, so it
    ''' works only as a prefix to which more text is appended.
    ''' </summary>
    Const XDOMUSF As String = "(1001,DOMUS)(1002,{)(1000,"

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally runs the base disposal even if disposing the container throws.
        Try
            ' When disposing is False, or there is no container, the components are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
