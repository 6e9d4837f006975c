''' <summary>
''' Names a furniture module: code, description, type (lower, upper, tall or irregular) and the
''' adjustment table, listed from listaaju.txt in the program folder. The caller may prefill
''' Codigo, Descri, Tipo and Tabela before ShowDialog. NomearPecas reads txtCodigo and txtDescri;
''' 023's ListarEntidades reads the same two boxes as TextBox1 and TextBox2.
''' </summary>
Public Class FrmNomeMod

    Public Codigo As String = ""
    Public Descri As String = ""
    Public Tipo As String = "INF"
    Public Tabela As String = "domus"

    Public ReadOnly Property TextBox1 As TextBox
        Get
            Return txtCodigo
        End Get
    End Property

    Public ReadOnly Property TextBox2 As TextBox
        Get
            Return txtDescri
        End Get
    End Property

    Private Sub FrmNomeMod_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtCodigo.Text = Codigo
        txtDescri.Text = Descri
        Select Case UCase(Trim(Tipo))
            Case "SUP" : RdSup.Checked = True
            Case "TOT" : RdTot.Checked = True
            Case "IRR" : RdIrr.Checked = True
            Case Else : RdInf.Checked = True
        End Select

        CbTabelas.Items.Clear()
        Dim arquivo As String = My.Application.Info.DirectoryPath & "\listaaju.txt"
        If IO.File.Exists(arquivo) Then
            For Each linha As String In IO.File.ReadAllLines(arquivo)
                If Trim(linha) <> "" Then CbTabelas.Items.Add(Trim(linha))
            Next
        End If
        If Trim(Tabela) <> "" AndAlso Not CbTabelas.Items.Contains(Trim(Tabela)) Then CbTabelas.Items.Insert(0, Trim(Tabela))
        If CbTabelas.Items.Count > 0 Then
            CbTabelas.SelectedIndex = Math.Max(0, CbTabelas.Items.IndexOf(Trim(Tabela)))
        End If
    End Sub

End Class
