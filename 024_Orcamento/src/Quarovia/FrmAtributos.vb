' Presents a dialog for classifying a furniture part by radio button. SelectRadio turns the
' checked option into a display label in txtDescricao and, for the lateral and base options only,
' into a lowercase code in Peca. The OK button closes the form with DialogResult.OK, and the
' cancel button disposes it with DialogResult.Cancel.
Namespace Quarovia
Public Class FrmAtributos

    ''' <summary>
    ''' Only SelectRadio writes this code, and only for the lateral or base options, so any other
    ''' option leaves the earlier value or Nothing.
    ''' </summary>
    Public Peca As String = Nothing
    Public Descricao As String = Nothing

    Private Sub FrmAtributos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Setting DialogResult before closing lets a ShowDialog caller tell confirmation from
        ' cancellation.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' With Inicio set to True the call changes nothing, so neither the label nor Peca is touched.
    ''' </summary>
    Public Sub SelectRadio(Optional Inicio As Boolean = False)
        If Inicio = False Then
            ' Each check is an independent If, so when several options are checked the last
            ' matching one sets the label.
            If RdLateral.Checked Then
                Peca = "lateral"
                txtDescricao.Text = "Lateral"
            End If
            If RdBase.Checked Then
                Peca = "base"
                txtDescricao.Text = "Base"
            End If
            ' From here on only the label changes, while Peca keeps its previous value.
            If RdPrateleira.Checked Then
                txtDescricao.Text = "Prateleira"
            End If
            If RdMontante.Checked Then
                txtDescricao.Text = "Topo"
            End If
            If RdFundo.Checked Then
                txtDescricao.Text = "Fundo"
            End If
            If RdPortaAbrir.Checked Then
                txtDescricao.Text = "Porta de Abrir"
            End If
            If RdPortaBasc.Checked Then
                txtDescricao.Text = "Porta Basculante"
            End If
            If RdPortaCorrExt.Checked Then
                txtDescricao.Text = "Porta de Correr Externa"
            End If
            If RdPortaCorrInt.Checked Then
                txtDescricao.Text = "Porta de Correr Interna"
            End If
            If RdGaveta.Checked Then
                txtDescricao.Text = "Frente de Gaveta"
            End If
            If RdCtfreGv.Checked Then
                txtDescricao.Text = "Contra Frente de Gaveta"
            End If
            If RdTrasGv.Checked Then
                txtDescricao.Text = "Traseira de Gaveta"
            End If
            If RdLatGv.Checked Then
                txtDescricao.Text = "Lateral de Gaveta"
            End If
            If RdFundoGv.Checked Then
                txtDescricao.Text = "Fundo de Gaveta"
            End If
            If RdArremate.Checked Then
                txtDescricao.Text = "Arremate"
            End If
            If RdPainel.Checked Then
                txtDescricao.Text = "Painel"
            End If
            If RdTampo.Checked Then
                txtDescricao.Text = "Tampo"
            End If
            If RdEspecial.Checked Then
                txtDescricao.Text = "Especial Sem Orçamento"
            End If
        End If
    End Sub


End Class
End Namespace
