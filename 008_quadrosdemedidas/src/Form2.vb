''' <summary>
''' Edits a stored set of measurements and options. On load, the form reads width, depth, height,
''' base, five option flags, ten image names and a table name through insercao.lerVar, then fills
''' the boxes. Entering a measurement box or toggling an option shows a matching picture from the
''' application folder in imagem1. Button1 runs finaliza, which writes the measurements and flags
''' back through insercao.EscreveVar and closes the form.
''' </summary>
Public Class Form2
    Dim Largura As String
    Dim profundidade As String
    Dim altura As String
    Dim base As String
    Dim pastadomus As String
    Dim imagem As String
    Dim vcheck01 As String
    Dim vcheck02 As String
    Dim vcheck03 As String
    Dim vcheck04 As String
    Dim vcheck06 As String
    Dim nomeimagem As String
    Dim tipoimagem As String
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
        ' The path ends with the separator, so each handler can append a stored image name
        ' directly to build a full path.
        pastadomus = My.Application.Info.DirectoryPath
        pastadomus = pastadomus & System.IO.Path.DirectorySeparatorChar
        valor01.Text = insercao.lerVar("largura")
        valor02.Text = insercao.lerVar("profundidade")
        valor03.Text = insercao.lerVar("altura")
        valor04.Text = insercao.lerVar("base")
        vcheck01 = insercao.lerVar("vidro")
        vcheck02 = insercao.lerVar("rodizio")
        vcheck03 = insercao.lerVar("cuba")
        vcheck04 = insercao.lerVar("ilha")
        vcheck06 = insercao.lerVar("pingadeira")
        ' The image names must be loaded before the boxes are ticked below. Ticking a box raises
        ' its CheckedChanged handler, which already builds a path from these fields.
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
        check06.Checked = (vcheck06 = "1")

        ' finaliza slices dados later, so it needs at least three characters; otherwise Substring
        ' there throws.
        dados = LerMemoria(60, 61).ToString
    End Sub
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregaVariaveis()
    End Sub
    Public Sub finaliza()
        'finalizacao
        Dim nometab As String
        ' Takes the characters at zero-based positions 1 and 2. For example, "XG1" gives "G1",
        ' which takes the width from valor01. Any other code takes it from valor02, the same box
        ' that supplies depth.
        nometab = dados.Substring(1, 2)
        If nometab = "G1" Then
            Largura = valor01.Text
        Else
            Largura = valor02.Text
        End If

        profundidade = valor02.Text
        altura = valor03.Text
        base = valor04.Text

        ' The Integer 1 or 0 becomes the string "1" or "0", which is the form CarregaVariaveis
        ' tests when ticking the boxes.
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

        ' Only the measurements and five flags are saved. The table name and image names are not
        ' written.
        insercao.EscreveVar("largura", Largura)
        insercao.EscreveVar("profundidade", profundidade)
        insercao.EscreveVar("altura", altura)
        insercao.EscreveVar("base", base)
        insercao.EscreveVar("vidro", vcheck01)
        insercao.EscreveVar("rodizio", vcheck02)
        insercao.EscreveVar("cuba", vcheck03)
        insercao.EscreveVar("ilha", vcheck04)
        insercao.EscreveVar("pingadeira", vcheck06)
        Me.Close()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        finaliza()
        Me.Close()
    End Sub

    ''' <summary>
    ''' This handler runs on GotFocus, not on text changes, so each measurement box shows its
    ''' picture when entered.
    ''' </summary>
    Private Sub valor01_TextChanged(sender As Object, e As EventArgs) Handles valor01.GotFocus
        imagem = pastadomus & imagem01
        ' A missing file is skipped; FromFile throws if the file is not an image, and keeps the
        ' file locked while the bitmap lives.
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
        ' The base box shows the tenth image name.
        imagem = pastadomus & imagem10
        MostraImagem(imagem1, imagem)
    End Sub

    ''' <summary>
    ''' This also fires when CarregaVariaveis ticks the box, so a stored "1" shows this picture on
    ''' load. It fires on both ticking and unticking.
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

    ''' <summary>
    ''' The sixth option shows the ninth image name.
    ''' </summary>
    Private Sub Check06_CheckedChanged(sender As Object, e As EventArgs) Handles check06.CheckedChanged
        imagem = pastadomus & imagem09
        MostraImagem(imagem1, imagem)
    End Sub

End Class
