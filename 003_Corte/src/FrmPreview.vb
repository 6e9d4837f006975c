' Handles disposal of the form's designer component container and declares the state its members
' share: string settings for sheet and label layout, company and header text for PDF output, fonts
' and style flags, instances of the listing classes, label data, drawing geometry and two Graficos
' instances. Dispose releases the container before the base form.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Printing.PrintDocument
Imports System.Drawing.Printing.Margins
Imports Corte.Listagens
Imports Corte.FormCorte
Imports Corte.FormEstoque
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPreview
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even when disposing the container throws, so
        ' the base form's resources are still released.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True), not
            ' during finalization, and it is skipped when no designer components were created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Sheet and label dimensions are held as String, so they must be parsed before any numeric
    ''' layout calculation.
    ''' </summary>
    Private txtLargFolha As String
    Private txtAltFolha As String
    Private txtLargEtiq As String
    Private txtAltEtiq As String
    Private txtMargSup As String
    Private txtMargInf As String
    Private txtSepHoriz As String
    Private txtSepVert As String
    Private txtQtdLinhas As String
    Private txtQtdColunas As String

    Private lbId As String
    Private LbModelo As String
    Private eCodigo As String
    Private Curr As String

    ''' <summary>
    ''' This two-dimensional array has no size here and stays Nothing until assigned.
    ''' </summary>
    Private retangulo(,) As String
    Private txtLarEtiTemp As String
    Private txtAltEtiTemp As String

    Private r As System.Random

    Private Local As String
    Private MatCur As String


    'Para a geração de PDF	
    Private logo As String
    Private nomeemp As String
    Private endemp As String
    Private munemp As String
    Private ufemp As String
    Private cepemp As String
    Private telemp As String
    Private emailemp As String
    Private cabecalho As String
    Private obs As String
    Private valorCorte As String

    ''' <summary>
    ''' These fonts are not in the component container, so Dispose above does not release them.
    ''' </summary>
    Dim ft1 As System.Drawing.Font
    Dim ft2 As System.Drawing.Font
    Dim ft3 As System.Drawing.Font
    Dim ft4 As System.Drawing.Font
    Dim ft5 As System.Drawing.Font
    Dim ft6 As System.Drawing.Font
    Dim ft7 As System.Drawing.Font

    Dim props() As String
    Dim bold As Boolean
    Dim italic As Boolean
    Dim underline As Boolean

    Dim buttonToolTip As System.Windows.Forms.ToolTip

    ' Instancias das classes
    Dim iLista As Lista
    Dim iChapa As Chapa
    Dim iPedaco As Pedaco
    Dim iCorte As Corte
    Dim iFita As Borda
    Dim iSobra As Sobra

    ' Campos que preenchem listas
    Public codmat As String
    Public descpeça As String
    Public fsup As String
    Public finf As String
    Public fesq As String
    Public fdir As String

    Private Indice As Integer
    Private LinhaAtual As Integer

    'Totalização

    'Etiquetas
    Private EtiCod As String
    Private EtiMaterial As String
    ''' <summary>
    ''' Unlike the layout fields above, label size is held as Single and defaults to zero.
    ''' </summary>
    Private EtiBase As Single
    Private EtiAltura As Single

    'obj graficos Layout
    Private _rect As System.Drawing.Rectangle
    Private _rectC As System.Drawing.Rectangle
    Private _pt As System.Drawing.Point
    Private _sz As System.Drawing.Size

    Private _cor As System.Drawing.Brush

    Private GPRINT As Graficos 'instancia do Desenho em disco
    Private GMAIN As Graficos 'instancia do Desenho no app

    'Novas variaveis para o evento Paint
    Private CX As Single
    Private CY As Single
    ''' <summary>
    ''' A Graphics passed to a Paint handler is valid only during that call, so this field must be
    ''' refreshed before each drawing pass.
    ''' </summary>
    Private _g As System.Drawing.Graphics
End Class
