' A measurement dialog. On load it fills its size boxes and option check boxes from stored
' variables. It also reads key memory positions 60 and 61 into the shared dados field through an
' unmanaged library call. On OK, finaliza writes the values back and closes the form. Focusing a
' size box or toggling an option shows that item's picture from the application folder, through
' MostraImagem. CarregaVariaveis must run before finaliza, because finaliza slices dados.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.Runtime

Module Module1
#Region "DECLARAÇÕES DOS PARÂMETROS DA API - NEOKEY"
    <Serializable()>
    Structure LicenseParameters
        Public Enable As Char
        Public SingleInstance As Char
        Public Netusers As Char
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=8)> _
        Public ExpireDate() As Char
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> _
        Public Counter() As Char
        Public ID As Char
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> _
        Public Reserved() As Char
    End Structure

    ''' <summary>
    ''' Each string is passed by reference so the library can write into the caller's buffer. The
    ''' sizeN arguments travel alongside as plain integers.
    ''' </summary>
    Declare Ansi Function NeoKeyCall Lib "cynevex1364.dll" (ByVal cmd As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef param1 As String, ByVal size1 As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef param2 As String, ByVal size2 As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef param3 As String, ByVal size3 As Integer, ByRef param As LicenseParameters) As Short

    Private sincbytes() As Byte

#End Region
    Friend dados As String = Nothing 'Variável que receberá o conteudo da memória da chave
    Friend Function LerMemoria(ByVal Inicio As Integer, ByVal Fim As Integer) As String
        Dim retlw As Integer
        Dim retstring, saida As String
        Dim retstruct As LicenseParameters
        saida = Nothing
        ' Both ends are inclusive, so 60 to 61 makes two calls and returns up to 8 characters. If
        ' Inicio is greater than Fim, the loop never runs and Nothing is returned.
        For i As Integer = Inicio To Fim
            ' Refilled on every pass so each call gets a fresh four-character buffer rather than
            ' the previous result.
            retstring = "xxxx"
            ' The unused buffers go as empty strings: Mono can't marshal Nothing as VBByRefStr.
            retlw = NeoKeyCall(3, retstring, i, "", 0, "", 0, retstruct)
            ' Appending to Nothing yields just retstring on the first pass.
            saida += retstring
        Next i
        LerMemoria = saida
    End Function

    ''' <summary>
    ''' Shows the picture file in figura and releases the one shown before; a missing file leaves
    ''' the picture as it was.
    ''' </summary>
    Sub MostraImagem(figura As System.Windows.Forms.PictureBox, caminho As String)
        If Not IO.File.Exists(caminho) Then Return
        Dim anterior As System.Drawing.Image = figura.Image
        figura.Image = System.Drawing.Image.FromFile(caminho)
        ' Disposed only after the new image is assigned, so the box never holds a disposed image.
        ' Disposing also releases the file that FromFile keeps open.
        If anterior IsNot Nothing Then anterior.Dispose()
    End Sub
End Module
Public Class MeasureForm2
    Dim Largura As String
    Dim profundidade As String
    Dim altura As String
    Dim base As String
    Dim pastadomus As String
    Dim imagem As String
    Dim vcheck02 As String
    Dim vcheck03 As String
    Dim vcheck06 As String
    Dim nomeimagem As String
    Dim tipoimagem As String
    Dim imagem01 As String
    Dim imagem02 As String
    Dim imagem03 As String
    Dim imagem05 As String
    Dim imagem06 As String
    Dim imagem09 As String
    Dim imagem10 As String

    Dim tabelanet As String

    Public Sub CarregaVariaveis()

        pastadomus = My.Application.Info.DirectoryPath
        ' The trailing separator lets the stored image names be appended directly as file names in
        ' this folder.
        pastadomus = pastadomus + System.IO.Path.DirectorySeparatorChar

        valor01.Text = lerVar("largura")
        valor02.Text = lerVar("profundidade")
        valor03.Text = lerVar("altura")
        valor04.Text = lerVar("base")
        vcheck02 = lerVar("rodizio")
        vcheck03 = lerVar("cuba")
        vcheck06 = lerVar("pingadeira")
        ' Loaded before the check boxes are set below. Changing Checked raises CheckedChanged,
        ' whose handlers already need pastadomus and these names.
        imagem01 = lerVar("imagem01")
        imagem02 = lerVar("imagem02")
        imagem03 = lerVar("imagem03")
        imagem05 = lerVar("imagem05")
        imagem06 = lerVar("imagem06")
        imagem09 = lerVar("imagem09")
        imagem10 = lerVar("imagem10")

        nometabela.Text = lerVar("tabelanet")
        ' The stored options ("1" = ticked) tick their boxes, so OK keeps them.
        check02.Checked = (vcheck02 = "1")
        check03.Checked = (vcheck03 = "1")
        check06.Checked = (vcheck06 = "1")

        ' Kept in the module field so finaliza can read it later.
        quadros_de_medidas.Module1.dados = quadros_de_medidas.Module1.LerMemoria(60, 61).ToString
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregaVariaveis()
    End Sub
    Public Sub finaliza()

        ' Takes the characters at indexes 1 and 2, so "aNNb" gives "NN". dados must hold at least
        ' 3 characters or Substring throws.
        Dim sorteW As String = dados.Substring(1, 2)
        ' Which box feeds Largura depends on key memory: "NN" takes valor01, and anything else
        ' takes valor02.
        If sorteW = "NN" Then
            Largura = valor01.Text
        Else
            Largura = valor02.Text
        End If


        profundidade = valor02.Text
        altura = valor03.Text
        base = valor04.Text

        ' Assigning 1 or 0 to these String fields stores "1" or "0", the same form
        ' CarregaVariaveis tests for.
        If check02.Checked = True Then vcheck02 = 1 Else vcheck02 = 0
        If check03.Checked = True Then vcheck03 = 1 Else vcheck03 = 0
        If check06.Checked = True Then vcheck06 = 1 Else vcheck06 = 0

        EscreveVar("largura", Largura)
        EscreveVar("profundidade", profundidade)
        EscreveVar("altura", altura)
        EscreveVar("base", base)
        EscreveVar("rodizio", vcheck02)
        EscreveVar("cuba", vcheck03)
        EscreveVar("pingadeira", vcheck06)
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        finaliza()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on GotFocus, not on text change; a missing file leaves the picture as it was.
    ''' </summary>
    Private Sub valor01_TextChanged(sender As Object, e As EventArgs) Handles valor01.GotFocus
        imagem = pastadomus + imagem01
        MostraImagem(imagem1, imagem)
    End Sub

    Private Sub valor02_TextChanged(sender As Object, e As EventArgs) Handles valor02.GotFocus
        imagem = pastadomus + imagem02
        MostraImagem(imagem1, imagem)
    End Sub

    Private Sub valor03_TextChanged(sender As Object, e As EventArgs) Handles valor03.GotFocus
        imagem = pastadomus + imagem03
        MostraImagem(imagem1, imagem)
    End Sub

    Private Sub valor04_TextChanged(sender As Object, e As EventArgs) Handles valor04.GotFocus
        ' The base box shows imagem10.
        imagem = pastadomus + imagem10
        MostraImagem(imagem1, imagem)
    End Sub

    ''' <summary>
    ''' Fires on both ticking and unticking, so either change shows the option's picture.
    ''' </summary>
    Private Sub Check02_CheckedChanged(sender As Object, e As EventArgs) Handles check02.CheckedChanged
        imagem = pastadomus + imagem05
        MostraImagem(imagem1, imagem)

    End Sub

    Private Sub Check03_CheckedChanged(sender As Object, e As EventArgs) Handles check03.CheckedChanged
        imagem = pastadomus + imagem06
        MostraImagem(imagem1, imagem)

    End Sub

    Private Sub Check06_CheckedChanged(sender As Object, e As EventArgs) Handles check06.CheckedChanged
        imagem = pastadomus + imagem09
        MostraImagem(imagem1, imagem)

    End Sub

End Class
