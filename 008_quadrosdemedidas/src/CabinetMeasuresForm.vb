''' <summary>
''' Loads stored cabinet measures and option flags into a dialog, lets the user edit them while one
''' picture box shows a matching illustration, and writes them back on confirmation. The Load
''' handler calls CarregaVariaveis, which reads every value through insercao.lerVar and also sets
''' dados, which finaliza needs, so the two must run in that order. A measure box shows its image
''' when it gains focus, and an option box shows its image when its tick changes. Button1 calls
''' finaliza, which stores the measures and "1"/"0" flags with insercao.EscreveVar and closes the
''' form.
''' </summary>
Public Class CabinetMeasuresForm

    ''' <summary>
    ''' Filled only inside finaliza, just before being written out.
    ''' </summary>
    Dim Largura As String
    Dim profundidade As String
    Dim altura As String
    Dim base As String
    Dim ngav As String
    Dim pastadomus As String
    Dim imagem As String

    'variáveis dos checks
    Dim vcheck01 As String
    Dim vcheck02 As String
    Dim vcheck03 As String
    Dim vcheck04 As String
    Dim vcheck05 As String
    Dim vcheck06 As String
    Dim nomeimagem As String
    Dim tipoimagem As String

    ''' <summary>
    ''' Image file names read on load and appended to pastadomus by the handlers. imagem01 to
    ''' imagem03, imagem10 and imagem11 belong to the measure boxes, and imagem04 to imagem09 to the
    ''' option boxes.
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
    Dim imagem11 As String
    Dim tabelanet As String
    Dim atalho As String


    ''' <summary>
    ''' Also sets dados from LerMemoria(60, 61) as text, which finaliza slices, so finaliza must not
    ''' run before this.
    ''' </summary>
    Public Sub CarregaVariaveis() 'carrega os dados da medida e detalhes salvos


        ' The folder is set first because the handlers append image names to it.
        pastadomus = My.Application.Info.DirectoryPath
        ' DirectoryPath has no trailing separator, so one is added before the image names are
        ' appended, e.g. "C:\addin" becomes "C:\addin\".
        pastadomus = pastadomus & System.IO.Path.DirectorySeparatorChar

        'carrega o atalho
        atalho = insercao.lerVar("atalho")

        'carrega dados das caixas de medida
        valor01.Text = insercao.lerVar("largura")
        valor02.Text = insercao.lerVar("profundidade")
        valor03.Text = insercao.lerVar("altura")
        valor04.Text = insercao.lerVar("base")
        valor05.Text = insercao.lerVar("ngav")

        'carrega os dados de detalhes
        vcheck01 = insercao.lerVar("vidro")
        vcheck02 = insercao.lerVar("rodizio")
        vcheck03 = insercao.lerVar("cuba")
        vcheck04 = insercao.lerVar("ilha")
        vcheck05 = insercao.lerVar("gab2")
        vcheck06 = insercao.lerVar("pingadeira")


        'carrega nome das imagens
        imagem01 = insercao.lerVar("imagem01")
        ' Image names are read before the boxes are ticked below, because setting Checked to True
        ' raises CheckedChanged, whose handler already needs pastadomus and its image name.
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

        'imprime o nome da tabela
        nometabela.Text = insercao.lerVar("tabelanet")
        ' The stored options ("1" = ticked) tick their boxes, so OK keeps them.
        check01.Checked = (vcheck01 = "1")
        ' Only a stored "1" ticks a box, and any other value, including an empty one, leaves it
        ' clear. Each box that goes from clear to ticked fires its handler, so the form opens
        ' showing the picture of the last box ticked in this sequence.
        check02.Checked = (vcheck02 = "1")
        check03.Checked = (vcheck03 = "1")
        check04.Checked = (vcheck04 = "1")
        check05.Checked = (vcheck05 = "1")
        check06.Checked = (vcheck06 = "1")

        'carrega dados da memória
        dados = LerMemoria(60, 61).ToString

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load 'Carrega o formulario com as informações

        CarregaVariaveis()

    End Sub

    ''' <summary>
    ''' tabelanet, atalho and the image names are read on load but never written back here.
    ''' </summary>
    Public Sub finaliza()

        'largura
        Dim tabela As String
        ' Takes the characters at zero-based positions 1 and 2, so dados needs at least three
        ' characters or Substring throws; "AVV5" gives "VV".
        tabela = dados.Substring(1, 2)
        ' With "VV" the width comes from the first box. For any other code the stored width is the
        ' valor02 text, the same value as profundidade.
        If tabela = "VV" Then
            Largura = valor01.Text
        Else
            Largura = valor02.Text
        End If

        profundidade = valor02.Text
        altura = valor03.Text
        base = valor04.Text
        ngav = valor05.Text

        'check Vidro
        If check01.Checked = True Then
            ' Assigning the number to a String field stores "1" or "0", the text CarregaVariaveis
            ' compares with "1".
            vcheck01 = 1
        Else
            vcheck01 = 0
        End If
        'check rodizio
        If check02.Checked = True Then
            vcheck02 = 1
        Else
            vcheck02 = 0
        End If
        'check cuba
        If check03.Checked = True Then
            vcheck03 = 1
        Else
            vcheck03 = 0
        End If
        'check ilha
        If check04.Checked = True Then
            vcheck04 = 1
        Else
            vcheck04 = 0
        End If
        'check gavetas com alturas diferentes
        If check05.Checked = True Then
            vcheck05 = 1
        Else
            vcheck05 = 0
        End If
        'check pingadeira
        If check06.Checked = True Then
            vcheck06 = 1
        Else
            vcheck06 = 0
        End If

        'Escreve as variaveis
        insercao.EscreveVar("largura", Largura)
        ' The raw box texts are stored, and nothing here checks that they are numbers.
        insercao.EscreveVar("profundidade", profundidade)
        insercao.EscreveVar("altura", altura)
        insercao.EscreveVar("base", base)
        insercao.EscreveVar("vidro", vcheck01)
        insercao.EscreveVar("rodizio", vcheck02)
        insercao.EscreveVar("cuba", vcheck03)
        insercao.EscreveVar("ilha", vcheck04)
        insercao.EscreveVar("gab2", vcheck05)
        insercao.EscreveVar("pingadeira", vcheck06)
        insercao.EscreveVar("ngav", ngav)

        Me.Close() 'fecha o formulário

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        finaliza()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs on focus, not on typing, so the picture follows the field being entered. The image file
    ''' stays locked while it is shown; a missing file leaves the picture as it was.
    ''' </summary>
    Private Sub valor01_TextChanged(sender As Object, e As EventArgs) Handles valor01.GotFocus

        ' Every handler overwrites imagem, so it holds only the path last displayed.
        imagem = pastadomus & imagem01
        MostraImagem(imagem1, imagem)

    End Sub
    Private Sub valor02_TextChanged(sender As Object, e As EventArgs) Handles valor02.GotFocus

        imagem = pastadomus & imagem02
        MostraImagem(imagem1, imagem)

    End Sub
    Private Sub valor03_TextChanged(sender As Object, e As EventArgs) Handles valor03.GotFocus

        imagem = pastadomus & imagem03
        MostraImagem(imagem1, imagem)

    End Sub

    Private Sub valor04_TextChanged(sender As Object, e As EventArgs) Handles valor04.GotFocus

        ' The fourth and fifth boxes use imagem10 and imagem11, because imagem04 and imagem05
        ' belong to the option boxes.
        imagem = pastadomus & imagem10
        MostraImagem(imagem1, imagem)

    End Sub
    Private Sub valor05_TextChanged(sender As Object, e As EventArgs) Handles valor05.GotFocus

        imagem = pastadomus & imagem11
        MostraImagem(imagem1, imagem)

    End Sub

    ''' <summary>
    ''' Fires both when the box is ticked and when it is cleared, and also during CarregaVariaveis
    ''' when a stored "1" ticks it.
    ''' </summary>
    Private Sub Check01_CheckedChanged(sender As Object, e As EventArgs) Handles check01.CheckedChanged

        imagem = pastadomus & imagem04
        MostraImagem(imagem1, imagem)

    End Sub

    Private Sub Check02_CheckedChanged(sender As Object, e As EventArgs) Handles check02.CheckedChanged

        imagem = pastadomus & imagem05
        MostraImagem(imagem1, imagem)

    End Sub

    Private Sub Check03_CheckedChanged(sender As Object, e As EventArgs) Handles check03.CheckedChanged

        imagem = pastadomus & imagem06
        MostraImagem(imagem1, imagem)

    End Sub

    Private Sub Check04_CheckedChanged(sender As Object, e As EventArgs) Handles check04.CheckedChanged

        imagem = pastadomus & imagem07
        MostraImagem(imagem1, imagem)

    End Sub

    Private Sub Check06_CheckedChanged(sender As Object, e As EventArgs) Handles check06.CheckedChanged

        imagem = pastadomus & imagem09
        MostraImagem(imagem1, imagem)
    End Sub

    ''' <summary>
    ''' check05 uses imagem08 and check06 uses imagem09, keeping the pictures in box order even
    ''' though this handler comes last.
    ''' </summary>
    Private Sub Check05_CheckedChanged(sender As Object, e As EventArgs) Handles check05.CheckedChanged

        imagem = pastadomus & imagem08
        MostraImagem(imagem1, imagem)

    End Sub

End Class
