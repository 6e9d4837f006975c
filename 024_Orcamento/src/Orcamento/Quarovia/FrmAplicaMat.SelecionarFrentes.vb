' Refreshes the door panel of the form whenever a row of the fronts grid is chosen.
' DtvFrentesSelecionar reads the row's cells by column position and looks up the door code in the
' dbo.Portas table through the shared conexão to fill the door label, the image and the group
' visibility. For each of six material slots it then finds the code in ListaMateriais, writes
' "code;description;texture" into that panel's Tag and calls DrawMaterial. DrawMaterial reads only
' that Tag, so the Tag must be set before each call. It paints a thumbnail and a caption and shows
' or hides the slot's delete button.
Imports System.IO
Imports System.Data.SqlClient

Namespace Orcamento.Quarovia
Partial Public Class FrmAplicaMat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads cells by fixed index: 0 is a height, 2 to 7 are material codes, 8 is the door code and
    ''' 9 is the edge flag. When no row is current, nothing changes. Any exception stops the
    ''' remaining steps and is reported in a message box.
    ''' </summary>
    Private Sub DtvFrentesSelecionar()
        Try
            If Not IsNothing(DtvFrentes.CurrentRow) Then
                Dim chave As Integer = DtvFrentes.CurrentRow.Index
                Dim Alt As Double = DtvFrentes.Item(0, chave).Value
                Dim BPt As String = DtvFrentes.Item(9, chave).Value
                Dim MatPl As String = DtvFrentes.Item(2, chave).Value
                Dim MatRV_ext As String = DtvFrentes.Item(3, chave).Value
                Dim MatRV_int As String = DtvFrentes.Item(4, chave).Value
                Dim MatBord As String = DtvFrentes.Item(5, chave).Value
                Dim MatTrav As String = DtvFrentes.Item(6, chave).Value
                Dim MatPux As String = DtvFrentes.Item(7, chave).Value
                Dim Porta As String = DtvFrentes.Item(8, chave).Value

                Dim tipocfg As Integer = 0
                Dim filtro As String

                'Seleciona no DTV => DTV Retorna o nome dos PORTAS ou de outro tipo que foi selecionado
                'Agora precisa preencher o nome do BTN na DataGridView

                Dim sql As String = "SELECT * FROM dbo.Portas"
                ' The whole Portas table is loaded on every selection and matched in memory, using
                ' the connection the class already holds in conexão.
                Dim sqlComm As New SqlCommand(sql, conexão)
                Dim sqlDadapter As New SqlDataAdapter(sqlComm)
                Dim ds As New DataSet

                sqlDadapter.Fill(ds, "Portas")

                ' The first row whose trimmed column 0 equals the trimmed door code wins. Column 1
                ' gives the shown name, column 2 the configuration type and column 4 the image
                ' path.
                For Each rowCadastro As DataRow In ds.Tables("Portas").Rows
                    If LTrim(RTrim(rowCadastro.Item(0).ToString)) = LTrim(RTrim(Porta)) Then

                        'Completa a PORT com os dados da PORTA
                        lbPorta.Text = LTrim(RTrim(rowCadastro.Item(1).ToString))

                        'PEga se é padrao para tirar as portas
                        tipocfg = LTrim(RTrim(rowCadastro.Item(2).ToString))

                        ' If the image file is missing, the loop ends with lbPorta and tipocfg
                        ' already updated, and Panel2 keeps the image it had before.
                        If Not File.Exists(LTrim(RTrim(rowCadastro.Item(4).ToString))) Then
                            Exit For
                        End If

                        ' Backslashes in the stored path are turned into forward slashes before
                        ' the file is loaded.
                        Panel2.Image = Image.FromFile(Replace(LTrim(RTrim(rowCadastro.Item(4).ToString)), "\", "/"))

                        Exit For
                    End If
                Next

                ' BPt holds the text of column 9 and is compared with the number 1 through
                ' implicit conversion, so "1" checks the box and any other number clears it.
                If BPt = 1 Then
                    ChkBordasPt.Checked = True
                Else
                    ChkBordasPt.Checked = False
                End If

                ' A type of 1 hides GroupBox3. Any other value shows it, including 0, which stays
                ' when no door row matched.
                If tipocfg = 1 Then
                    GroupBox3.Visible = False
                Else
                    GroupBox3.Visible = True
                End If

                btnPlacaPta.Invalidate()
                ' Atualiza a forma (redesenha a forma)
                filtro = Trim(MatPl)
                ' Trim turns a Nothing cell into an empty string, and a string compared with
                ' Nothing counts as equal to "", so a blank code goes to the Else branch.
                If filtro <> Nothing Then
                    ' Takes the first material in ListaMateriais whose Codigo equals the trimmed
                    ' code.
                    Dim NP As Materiais = ListaMateriais.Find(Function(mat) mat.Codigo = filtro)
                    If Not IsNothing(NP) Then
                        ' DrawMaterial splits this Tag on ';'. For example, Codigo "A1", Descricao
                        ' "Branco" and Textura "t.jpg" give "A1;Branco;t.jpg", so part 0 is the
                        ' code, part 1 the caption and part 2 the texture path.
                        btnPlacaPta.Tag = NP.Codigo + ";" + NP.Descricao + ";" + NP.Textura
                        DrawMaterial(btnPlacaPta)
                        btnDelPlacaPta.Visible = True
                    Else
                        ' A code that is not in the list clears the Tag, so the panel shows "Sem
                        ' Material" and its delete button is hidden.
                        btnPlacaPta.Tag = Nothing
                        DrawMaterial(btnPlacaPta)
                        btnDelPlacaPta.Visible = False
                    End If
                Else
                    btnPlacaPta.Tag = Nothing
                    DrawMaterial(btnPlacaPta)
                    btnDelPlacaPta.Visible = False
                End If

                ' Faz a busca do REVEXTPta
                btnRevExtPta.Invalidate()
                ' Atualiza a forma (redesenha a forma)
                filtro = Trim(MatRV_ext)
                If filtro <> Nothing Then
                    ' Same lookup for the outer covering slot, whose delete button is
                    ' btnDelRevexPta.
                    Dim NP As Materiais = ListaMateriais.Find(Function(mat) mat.Codigo = filtro)
                    If Not IsNothing(NP) Then
                        btnRevExtPta.Tag = NP.Codigo + ";" + NP.Descricao + ";" + NP.Textura
                        DrawMaterial(btnRevExtPta)
                        btnDelRevexPta.Visible = True
                    Else
                        btnRevExtPta.Tag = Nothing
                        DrawMaterial(btnRevExtPta)
                        btnDelRevexPta.Visible = False
                    End If
                Else
                    btnRevExtPta.Tag = Nothing
                    DrawMaterial(btnRevExtPta)
                    btnDelRevexPta.Visible = False
                End If

                ' faz a busca REVINTPTA()
                btnRevIntPta.Invalidate()
                ' Atualiza a forma (redesenha a forma)
                filtro = Trim(MatRV_int)
                If filtro <> Nothing Then
                    ' Same lookup for the inner covering slot, paired with btnDelRevinPta.
                    Dim NP As Materiais = ListaMateriais.Find(Function(mat) mat.Codigo = filtro)
                    If Not IsNothing(NP) Then
                        btnRevIntPta.Tag = NP.Codigo + ";" + NP.Descricao + ";" + NP.Textura
                        DrawMaterial(btnRevIntPta)
                        btnDelRevinPta.Visible = True
                    Else
                        btnRevIntPta.Tag = Nothing
                        DrawMaterial(btnRevIntPta)
                        btnDelRevinPta.Visible = False
                    End If
                Else
                    btnRevIntPta.Tag = Nothing
                    DrawMaterial(btnRevIntPta)
                    btnDelRevinPta.Visible = False
                End If

                'faz a busca BORDASPTA
                btnBordaPta.Invalidate()
                ' Atualiza a forma (redesenha a forma)
                filtro = Trim(MatBord)
                If filtro <> Nothing Then
                    ' Same lookup for the edge slot, paired with btnDelBordaPta.
                    Dim NP As Materiais = ListaMateriais.Find(Function(mat) mat.Codigo = filtro)
                    If Not IsNothing(NP) Then
                        btnBordaPta.Tag = NP.Codigo + ";" + NP.Descricao + ";" + NP.Textura
                        DrawMaterial(btnBordaPta)
                        btnDelBordaPta.Visible = True
                    Else
                        btnBordaPta.Tag = Nothing
                        DrawMaterial(btnBordaPta)
                        btnDelBordaPta.Visible = False
                    End If
                Else
                    btnBordaPta.Tag = Nothing
                    DrawMaterial(btnBordaPta)
                    btnDelBordaPta.Visible = False
                End If

                'faz a busca da TRAV
                btnTrav.Invalidate()
                ' Atualiza a forma (redesenha a forma)
                filtro = Trim(MatTrav)
                If filtro <> Nothing Then
                    ' Same lookup for the crosspiece slot, paired with btnDelTravess.
                    Dim NP As Materiais = ListaMateriais.Find(Function(mat) mat.Codigo = filtro)
                    If Not IsNothing(NP) Then
                        btnTrav.Tag = NP.Codigo + ";" + NP.Descricao + ";" + NP.Textura
                        DrawMaterial(btnTrav)
                        btnDelTravess.Visible = True
                    Else
                        btnTrav.Tag = Nothing
                        DrawMaterial(btnTrav)
                        btnDelTravess.Visible = False
                    End If
                Else
                    btnTrav.Tag = Nothing
                    DrawMaterial(btnTrav)
                    btnDelTravess.Visible = False
                End If

                ' faz a busca da PUXADOR

                btnPux.Invalidate()
                ' Atualiza a forma (redesenha a forma)
                filtro = Trim(MatPux)
                If filtro <> Nothing Then
                    ' Same lookup for the handle slot, paired with btnDelPux.
                    Dim NP As Materiais = ListaMateriais.Find(Function(mat) mat.Codigo = filtro)
                    If Not IsNothing(NP) Then
                        btnPux.Tag = NP.Codigo + ";" + NP.Descricao + ";" + NP.Textura
                        DrawMaterial(btnPux)
                        btnDelPux.Visible = True
                    Else
                        btnPux.Tag = Nothing
                        DrawMaterial(btnPux)
                        btnDelPux.Visible = False
                    End If
                Else
                    btnPux.Tag = Nothing
                    DrawMaterial(btnPux)
                    btnDelPux.Visible = False
                End If

            End If
        Catch ex As Exception
            ' Shows the exception text with a fixed prefix. Controls updated before the failure
            ' keep their new values.
            MsgBox("Erro em Fitas: " + ex.Message)
        End Try
    End Sub

    ' Desenha a imagem + desc do material
    Private Sub DrawMaterial(ByRef btn As Panel)
        Try
            If Not IsNothing(btn.Tag) Then
                ' A Tag without ';' gives a single part, so nothing is drawn and the delete button
                ' is left as it was.
                Dim values As String() = btn.Tag.ToString().Split(New Char() {";"c})
                If values.Count > 1 Then
                    Dim fontDesc As New Font("Arial", 10)
                    Dim codigo As String = values(0)
                    Dim textura As String = values(2)
                    Dim desc As String = values(1)

                    ' The thumbnail is a square inset by 5 pixels. On a panel 40 pixels high it
                    ' sits at (5,5) and is 30 by 30.
                    Dim rectImagem As New Rectangle(5, 5, btn.Height - 10, btn.Height - 10)
                    Dim img As Bitmap = My.Resources.especial
                    ' My.Resources.especial is drawn unless the texture path names an existing
                    ' file.
                    If File.Exists(textura) Then
                        img = Image.FromFile(Replace(textura, "\", "/"))
                    End If
                    btn.CreateGraphics().DrawImage(img, rectImagem)

                    ' The caption box starts right of the thumbnail. On a 200 by 40 panel it
                    ' starts at x 50, is 150 wide and 30 high, and the text is centred vertically.
                    rectImagem = New Rectangle(btn.Height + 10, 5, btn.Width - (btn.Height + 10), btn.Height - 10)
                    Dim sf As New StringFormat
                    sf.LineAlignment = StringAlignment.Center
                    btn.CreateGraphics().DrawString(desc, fontDesc, System.Drawing.Brushes.Black, rectImagem, sf)

                    ' mostra o botao de deletar
                    Select Case btn.Name
                        Case "btnPlaca"
                            btnDelChapa.Visible = True
                        Case "btnPlacaPta"
                            btnDelPlacaPta.Visible = True
                        Case "btnRevExt"
                            btnDelRevex.Visible = True
                        Case "btnRevExtPta"
                            btnDelRevexPta.Visible = True
                        Case "btnRevInt"
                            btnDelRevin.Visible = True
                        Case "btnRevIntPta"
                            btnDelRevinPta.Visible = True
                        Case "btnBorda"
                            btnDelBorda.Visible = True
                        Case "btnBordaFront"
                            btnDelBordaFront.Visible = True
                        Case "btnBordaPta"
                            btnDelBordaPta.Visible = True
                        Case "btnTrav"
                            btnDelTravess.Visible = True
                        Case "btnPux"
                            btnDelPux.Visible = True
                    End Select
                End If
            Else
                ' A panel without a Tag gets the resource image and the caption "Sem Material".
                Dim fontDesc As New Font("Arial", 10)
                Dim codigo As String = ""
                Dim textura As String = ""
                Dim desc As String = "Sem Material"

                Dim rectImagem As New Rectangle(5, 5, btn.Height - 10, btn.Height - 10)
                Dim img As Bitmap = My.Resources.especial
                If File.Exists(textura) Then
                    img = Image.FromFile(textura)
                End If
                btn.CreateGraphics().DrawImage(img, rectImagem)

                rectImagem = New Rectangle(btn.Height + 10, 5, btn.Width - (btn.Height + 10), btn.Height - 10)
                Dim sf As New StringFormat
                sf.LineAlignment = StringAlignment.Center
                btn.CreateGraphics().DrawString(desc, fontDesc, System.Drawing.Brushes.Black, rectImagem, sf)

                ' mostra o botao de deletar
                Select Case btn.Name
                    Case "btnPlaca"
                        btnDelChapa.Visible = False
                    Case "btnPlacaPta"
                        btnDelPlacaPta.Visible = False
                    Case "btnRevExt"
                        btnDelRevex.Visible = False
                    Case "btnRevExtPta"
                        btnDelRevexPta.Visible = False
                    Case "btnRevInt"
                        btnDelRevin.Visible = False
                    Case "btnRevIntPta"
                        btnDelRevinPta.Visible = False
                    Case "btnBorda"
                        btnDelBorda.Visible = False
                    Case "btnBordaFront"
                        btnDelBordaFront.Visible = False
                    Case "btnBordaPta"
                        btnDelBordaPta.Visible = False
                    Case "btnTrav"
                        btnDelTravess.Visible = False
                    Case "btnPux"
                        btnDelPux.Visible = False
                End Select
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
End Namespace
