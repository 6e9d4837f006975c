' Edits four measurements and six on/off options stored in insercao's named variables, and shows a
' picture for each field while the user works. On load, CarregaVariaveis fills the text boxes,
' check boxes, ten image names and the nometabela label from those variables, then keeps
' LerMemoria(60, 61) as text in dados. Entering a measurement box or toggling a check box joins
' the program folder and one stored image name, and passes that path to MostraImagem for imagem1.
' The button runs finaliza, which writes the measurements and options back as strings, with each
' option as "1" or "0", and closes the form.
Imports Autodesk.AutoCAD.Runtime

Public Class Form1
    ''' <summary>
    ''' Largura, profundidade, altura and base only carry the box texts from the start of finaliza
    ''' to the EscreveVar calls.
    ''' </summary>
    Dim Largura As String
    Dim profundidade As String
    Dim altura As String
    Dim base As String
    Dim pastadomus As String
    Dim imagem As String
    ''' <summary>
    ''' vcheck01 to vcheck06 hold the option values as text; finaliza sets each one to "1" or "0"
    ''' before saving.
    ''' </summary>
    Dim vcheck01 As String
    Dim vcheck02 As String
    Dim vcheck03 As String
    Dim vcheck04 As String
    Dim vcheck05 As String
    Dim vcheck06 As String
    Dim nomeimagem As String
    Dim tipoimagem As String
    ''' <summary>
    ''' Ten image file names, relative to pastadomus: imagem01 to imagem03 go with valor01 to
    ''' valor03, imagem10 with valor04, and imagem04 to imagem09 with check01 to check06.
    ''' </summary>
    Dim imagem01 As String
    Dim imagem02 As String
    Dim imagem03 As String
    Dim imagem04 As String
    Dim imagem05 As String
    Dim imagem06 As String
    Dim imagem07 As String
    Dim imagem08 As String
    Dim imagem09 As String
    Dim imagem10 As String
    Dim tabelanet As String
    Public Sub CarregaVariaveis()
        'Pasta do Domus = pastadomus.
        pastadomus = My.Application.Info.DirectoryPath
        ' Image names are appended straight to this folder, so the trailing separator is needed.
        pastadomus = pastadomus + System.IO.Path.DirectorySeparatorChar

        valor01.Text = insercao.lerVar("largura")
        valor02.Text = insercao.lerVar("profundidade")
        valor03.Text = insercao.lerVar("altura")
        valor04.Text = insercao.lerVar("base")
        vcheck01 = insercao.lerVar("vidro")
        vcheck02 = insercao.lerVar("rodizio")
        vcheck03 = insercao.lerVar("cuba")
        vcheck04 = insercao.lerVar("ilha")
        vcheck05 = insercao.lerVar("correr")
        vcheck06 = insercao.lerVar("pingadeira")
        imagem01 = insercao.lerVar("imagem01")
        imagem02 = insercao.lerVar("imagem02")
        imagem03 = insercao.lerVar("imagem03")
        imagem04 = insercao.lerVar("imagem04")
        imagem05 = insercao.lerVar("imagem05")
        imagem06 = insercao.lerVar("imagem06")
        imagem07 = insercao.lerVar("imagem07")
        imagem08 = insercao.lerVar("imagem08")
        imagem09 = insercao.lerVar("imagem09")
        imagem10 = insercao.lerVar("imagem10")
        nometabela.Text = insercao.lerVar("tabelanet")
        ' The stored options ("1" = ticked) tick their boxes, so OK keeps them.
        check01.Checked = (vcheck01 = "1")
        check02.Checked = (vcheck02 = "1")
        check03.Checked = (vcheck03 = "1")
        check04.Checked = (vcheck04 = "1")
        check05.Checked = (vcheck05 = "1")
        check06.Checked = (vcheck06 = "1")
        ' The number returned by LerMemoria(60, 61) is stored as text.
        dados = LerMemoria(60, 61).ToString
    End Sub
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregaVariaveis()
    End Sub

    Public Sub finaliza()

        ' Substring(1, 2) takes the second and third characters, so quadros_de_medidas.dados needs
        ' at least three characters or this throws before anything is saved; "A12B" gives "12".
        Dim validador = quadros_de_medidas.dados.Substring(1, 2)

        ' The texts are saved as typed, with no numeric check, so an empty box writes an empty
        ' value.
        Largura = valor01.Text
        profundidade = valor02.Text
        altura = valor03.Text
        base = valor04.Text

        If check01.Checked Then
            vcheck01 = "1"
        Else
            vcheck01 = "0"
        End If

        If check02.Checked Then
            vcheck02 = "1"
        Else
            vcheck02 = "0"
        End If

        If check03.Checked Then
            vcheck03 = "1"
        Else
            vcheck03 = "0"
        End If

        If check04.Checked Then
            vcheck04 = "1"
        Else
            vcheck04 = "0"
        End If

        If check05.Checked Then
            vcheck05 = "1"
        Else
            vcheck05 = "0"
        End If

        If check06.Checked Then
            vcheck06 = "1"
        Else
            vcheck06 = "0"
        End If

        ' Only the four measurements and six options are written back; tabelanet and the image
        ' names keep whatever insercao already holds.
        insercao.EscreveVar("largura", Largura)
        insercao.EscreveVar("profundidade", profundidade)
        insercao.EscreveVar("altura", altura)
        insercao.EscreveVar("base", base)
        insercao.EscreveVar("vidro", vcheck01)
        insercao.EscreveVar("rodizio", vcheck02)
        insercao.EscreveVar("cuba", vcheck03)
        insercao.EscreveVar("ilha", vcheck04)
        insercao.EscreveVar("correr", vcheck05)
        insercao.EscreveVar("pingadeira", vcheck06)

        Me.Close()
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' finaliza saves the values and closes the form.
        finaliza()

        Me.Close()

    End Sub

    Private Sub valor01_TextChanged(sender As Object, e As EventArgs) Handles valor01.GotFocus
        ' This runs on GotFocus, not TextChanged, so the picture changes when the box is entered,
        ' whatever is typed into it.
        imagem = pastadomus + imagem01
        ' A missing file leaves the picture as it was; a file that is no image makes FromFile throw.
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
        ' The fourth box uses imagem10, because imagem04 belongs to check01.
        imagem = pastadomus + imagem10
        MostraImagem(imagem1, imagem)
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both ticking and unticking, so the same picture is shown either way.
    ''' </summary>
    Private Sub Check01_CheckedChanged(sender As Object, e As EventArgs) Handles check01.CheckedChanged
        imagem = pastadomus + imagem04
        MostraImagem(imagem1, imagem)
    End Sub

    Private Sub Check02_CheckedChanged(sender As Object, e As EventArgs) Handles check02.CheckedChanged
        imagem = pastadomus + imagem05
        MostraImagem(imagem1, imagem)
    End Sub

    Private Sub Check03_CheckedChanged(sender As Object, e As EventArgs) Handles check03.CheckedChanged
        imagem = pastadomus + imagem06
        MostraImagem(imagem1, imagem)
    End Sub

    Private Sub Check04_CheckedChanged(sender As Object, e As EventArgs) Handles check04.CheckedChanged
        imagem = pastadomus + imagem07
        MostraImagem(imagem1, imagem)
    End Sub

    Private Sub Check05_CheckedChanged(sender As Object, e As EventArgs) Handles check05.CheckedChanged
        imagem = pastadomus + imagem08
        MostraImagem(imagem1, imagem)
    End Sub

    Private Sub Check06_CheckedChanged(sender As Object, e As EventArgs) Handles check06.CheckedChanged
        imagem = pastadomus + imagem09
        MostraImagem(imagem1, imagem)
    End Sub


    Private Sub valor01_TextChanged_1(sender As Object, e As EventArgs) Handles valor01.TextChanged

    End Sub
End Class
