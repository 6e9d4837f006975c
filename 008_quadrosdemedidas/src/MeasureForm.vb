''' <summary>
''' A measurement form that loads stored dimensions, label texts, option flags and picture file
''' names into its controls when it opens. It shows a matching picture whenever a field gains focus
''' or a checkbox changes, and the OK button writes the edited values back under the same keys.
''' CarregaVariaveis runs on Load and sets Module1.dados, which finaliza later reads, so finaliza
''' depends on the form having loaded first. Picture paths join pastadomus, the application folder,
''' with the stored names, so those names are relative to that folder.
''' </summary>
Public Class MeasureForm
    Private Largura As String
    Private profundidade As String
    Private altura As String
    Private base As String
    Private gav As String
    Private qtdg As String
    Private pastadomus As String
    Private imagem As String
    ''' <summary>
    ''' The option flags hold "1" or "0" as text. finaliza assigns Integer 1 or 0 to them, and these
    ''' turn into "1" or "0" when stored in the String fields.
    ''' </summary>
    Private vcheck01 As String
    Private vcheck02 As String
    Private vcheck03 As String
    Private vcheck04 As String
    Private vcheck06 As String
    Private nomeimagem As String
    Private tipoimagem As String
    ''' <summary>
    ''' Twelve picture names. Fields 1 to 3 use pictures 01 to 03, fields 4 to 6 use 10 to 12, and
    ''' checkboxes 1 to 4 and 6 use 04 to 07 and 09.
    ''' </summary>
    Private imagem01 As String
    Private imagem02 As String
    Private imagem03 As String
    Private imagem04 As String
    Private imagem05 As String
    Private imagem06 As String
    Private imagem07 As String
    Private imagem08 As String
    Private imagem09 As String
    Private imagem10 As String
    Private imagem11 As String
    Private imagem12 As String
    Private tabelanet As String
    Private textolabel6 As String
    Private textolabel7 As String
    Private atalho As String

    Public Sub CarregaVariaveis()
        pastadomus = My.Application.Info.DirectoryPath
        ' The trailing separator lets a plain file name be appended directly. For example, a
        ' folder such as C:\App becomes C:\App\, and adding pic.jpg gives C:\App\pic.jpg.
        pastadomus = pastadomus & System.IO.Path.DirectorySeparatorChar
        atalho = insercao.lerVar("atalho")
        valor01.Text = insercao.lerVar("largura")
        valor02.Text = insercao.lerVar("profundidade")
        valor03.Text = insercao.lerVar("altura")
        valor04.Text = insercao.lerVar("base")
        valor05.Text = insercao.lerVar("gav")
        valor06.Text = insercao.lerVar("qtdg")
        Label6.Text = insercao.lerVar("textolabel6")
        Label7.Text = insercao.lerVar("textolabel7")
        vcheck01 = insercao.lerVar("vidro")
        vcheck02 = insercao.lerVar("rodizio")
        vcheck03 = insercao.lerVar("cuba")
        vcheck04 = insercao.lerVar("ilha")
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
        imagem11 = insercao.lerVar("imagem11")
        imagem12 = insercao.lerVar("imagem12")
        nometabela.Text = insercao.lerVar("tabelanet")
        ' The stored options ("1" = ticked) tick their boxes, so OK keeps them.
        check01.Checked = (vcheck01 = "1")
        check02.Checked = (vcheck02 = "1")
        check03.Checked = (vcheck03 = "1")
        check04.Checked = (vcheck04 = "1")
        check06.Checked = (vcheck06 = "1")
        ' finaliza takes characters 2 and 3 of this text, so it must be at least three characters
        ' long, or Substring throws there.
        Module1.dados = Module1.LerMemoria(60, 61).ToString
        ' Codes ending in g or gi enable the quantity field, and codes ending in r or n disable
        ' it. Any other code leaves Enabled as the designer set it.
        If atalho = "g2g" Then valor06.Enabled = True
        If atalho = "g2gi" Then valor06.Enabled = True
        If atalho = "g1g" Then valor06.Enabled = True
        If atalho = "g1gi" Then valor06.Enabled = True
        If atalho = "g2r" Then valor06.Enabled = False
        If atalho = "g1r" Then valor06.Enabled = False
        If atalho = "g2n" Then valor06.Enabled = False
        If atalho = "g1n" Then valor06.Enabled = False

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregaVariaveis()
    End Sub


    Public Sub finaliza()
        Dim tabela As String
        ' Substring(1, 2) is zero-based, so it returns the second and third characters. For "xGGy"
        ' it returns "GG", and the width is taken from valor01. For any other pair, the width is
        ' copied from valor02, so largura and profundidade are saved with the same value.
        tabela = Module1.dados.Substring(1, 2)
        If tabela = "GG" Then

            Largura = valor01.Text
        Else

            Largura = valor02.Text
        End If

        profundidade = valor02.Text
        altura = valor03.Text
        base = valor04.Text
        gav = valor05.Text
        qtdg = valor06.Text
        ' Each ticked box is stored as 1 and each unticked box as 0. This matches the "1" test
        ' used when loading.
        If check01.Checked = True Then
            vcheck01 = 1
        Else
            vcheck01 = 0
        End If
        If check02.Checked = True Then
            vcheck02 = 1
        Else
            vcheck02 = 0
        End If
        If check03.Checked = True Then
            vcheck03 = 1
        Else
            vcheck03 = 0
        End If
        If check04.Checked = True Then
            vcheck04 = 1
        Else
            vcheck04 = 0
        End If
        If check06.Checked = True Then
            vcheck06 = 1
        Else
            vcheck06 = 0
        End If

        ' These keys match the ones read in CarregaVariaveis, so the next load shows what was
        ' saved here. The label texts, picture names, atalho and tabelanet are read but not
        ' written back.
        insercao.EscreveVar("largura", Largura)
        insercao.EscreveVar("profundidade", profundidade)
        insercao.EscreveVar("altura", altura)
        insercao.EscreveVar("base", base)
        insercao.EscreveVar("vidro", vcheck01)
        insercao.EscreveVar("rodizio", vcheck02)
        insercao.EscreveVar("cuba", vcheck03)
        insercao.EscreveVar("ilha", vcheck04)
        insercao.EscreveVar("pingadeira", vcheck06)
        insercao.EscreveVar("gav", gav)
        insercao.EscreveVar("qtdg", qtdg)

        Close()
    End Sub

    ''' <summary>
    ''' The OK button saves the values through finaliza, which also closes the form.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        finaliza()
        Close()
    End Sub

    ''' <summary>
    ''' Despite the name, this runs on GotFocus, so the picture follows the field being edited.
    ''' A missing file leaves the picture as it was.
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

    ''' <summary>
    ''' Fields 4 to 6 use pictures 10 to 12, not 04 to 06, because those belong to the checkboxes.
    ''' </summary>
    Private Sub valor04_TextChanged(sender As Object, e As EventArgs) Handles valor04.GotFocus
        imagem = pastadomus + imagem10
        MostraImagem(imagem1, imagem)

    End Sub

    Private Sub valor05_TextChanged(sender As Object, e As EventArgs) Handles valor05.GotFocus
        imagem = pastadomus + imagem11
        MostraImagem(imagem1, imagem)

    End Sub

    Private Sub valor06_TextChanged(sender As Object, e As EventArgs) Handles valor06.GotFocus
        imagem = pastadomus + imagem12
        MostraImagem(imagem1, imagem)

    End Sub
    ''' <summary>
    ''' CheckedChanged also fires when CarregaVariaveis ticks a box during loading. As a result, the
    ''' picture of the last stored option that is ticked is the one visible after the form opens.
    ''' Unticking a box also shows that box's picture.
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
    Private Sub Check06_CheckedChanged(sender As Object, e As EventArgs) Handles check06.CheckedChanged
        ' The sixth checkbox uses picture 09. No checkbox handler here shows picture 08.
        imagem = pastadomus + imagem09
        MostraImagem(imagem1, imagem)
    End Sub


    Private Sub check05_CheckedChanged(sender As Object, e As EventArgs) Handles check05.CheckedChanged

    End Sub

End Class
