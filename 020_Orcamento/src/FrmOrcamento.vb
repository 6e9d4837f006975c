' Builds a sales quote from the order's item list and from customer, contact, address and notes
' strings held in shared variables. It shows them in a grid and labels, totals them with a
' percentage discount, prints them across pages, and saves the order to the pedidos table. On load
' the grid is filled from ListaModulos, then each Preencher method splits a semicolon-separated
' string into labels and copies the raw string into the active AutoCAD drawing through CriarInfo.
' Printing is driven by pdProduto_PrintPage, which keeps LinhaAtual, paginaatual, soma and p as
' form-level cursors across page events, so btnImprimir_Click must reset them around each run.
' Leaving the form by button or by closing deletes the Temp row keyed by the order code.
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Public Class FrmOrcamento
    ''' <summary>
    ''' Index of the next grid row to print. pdProduto_PrintPage advances it across page events so
    ''' each new page resumes at the first unprinted row, and btnImprimir_Click resets it to 0.
    ''' </summary>
    Dim LinhaAtual As Integer = 0
    ''' <summary>
    ''' Page number drawn in the footer. The customer and address block is drawn only while it is 1,
    ''' so continuation pages start directly with the item table.
    ''' </summary>
    Dim paginaatual As Integer = 1
    ''' <summary>
    ''' Set once the totals block has been drawn, so a later page that only continues the notes does
    ''' not draw the totals again.
    ''' </summary>
    Dim soma As Boolean = False
    Public modo As Integer = 0
    ''' <summary>
    ''' Path of the image last chosen in OpenFileDialog1. It is also written to grid column 6 so the
    ''' row keeps its image path.
    ''' </summary>
    Dim imgloc As String
    ''' <summary>
    ''' Copy of the notes text taken when the order is saved and sent as the Obs column.
    ''' </summary>
    Dim obbs As String
    ''' <summary>
    ''' Order matters here: labels get their defaults before the grid is filled, the Preencher calls
    ''' set the address labels that VerificaChkEndereco tests against "...", and Recalcular runs
    ''' last so the totals reflect the loaded rows and the zero discount.
    ''' </summary>
    Private Sub FrmOrcamento_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        'DEFINE O FUNDO DA TELA
        If System.IO.File.Exists(xres & "fundo-geral.jpg") = True Then
            Dim objImagem As New System.Drawing.Bitmap(xres & "fundo-geral.jpg")
            Me.BackgroundImage = objImagem
        End If
        'DEFINE IMAGENS PARA OS BOTÕES 
        If System.IO.File.Exists(xres & "print.png") = True Then
            Dim _objImagem2 As New System.Drawing.Bitmap(xres & "print.png")
            btnImprimir.Image = _objImagem2
        End If

        If System.IO.File.Exists(xres & "list_m.png") = True Then
            Dim _objImagem2 As New System.Drawing.Bitmap(xres & "list_m.png")
            btnCustos.Image = _objImagem2
        End If

        If System.IO.File.Exists(xres & "exit.png") = True Then
            Dim _objImagem2 As New System.Drawing.Bitmap(xres & "exit.png")
            btnSair.Image = _objImagem2
        End If

        If System.IO.File.Exists(xres & "save.png") = True Then
            Dim _objImagem2 As New System.Drawing.Bitmap(xres & "save.png")
            btnGerar.Image = _objImagem2
        End If

        If System.IO.File.Exists(xres & "client.png") = True Then
            Dim _objImagem2 As New System.Drawing.Bitmap(xres & "client.png")
            btnCliente.Image = _objImagem2
        End If
        
        If System.IO.File.Exists(xres & "edit.png") = True Then
            Dim _objImagem3 As New System.Drawing.Bitmap(xres & "edit.png")
            BtnEditObs.Image = _objImagem3
        End If

        If System.IO.File.Exists(xres & "accept_database.png") = True Then
            Dim _objImagem3 As New System.Drawing.Bitmap(xres & "accept_database.png")
            BtnSalvarObs.Image = _objImagem3
        End If

        ' edit.png is loaded once per edit button, so each button holds its own Bitmap instance.
        If System.IO.File.Exists(xres & "edit.png") = True Then
            Dim _objImagem3 As New System.Drawing.Bitmap(xres & "edit.png")
            btnEditEnd.Image = _objImagem3
        End If

        If System.IO.File.Exists(xres & "edit.png") = True Then
            Dim _objImagem3 As New System.Drawing.Bitmap(xres & "edit.png")
            btnEditEnd2.Image = _objImagem3
        End If

        If System.IO.File.Exists(xres & "edit.png") = True Then
            Dim _objImagem3 As New System.Drawing.Bitmap(xres & "edit.png")
            btnEditEnd3.Image = _objImagem3
        End If

        If System.IO.File.Exists(xres & "copy.png") = True Then
            Dim _objImagem3 As New System.Drawing.Bitmap(xres & "copy.png")
            btnDuplicar.BackgroundImage = _objImagem3
        End If

        Me.btnDuplicar.Enabled = False
        LbVendedor.Text = Usuario
        ' The date label holds the local time as text, and btnGerar_Click later passes that same
        ' text as the @Data parameter.
        LbData.Text = My.Computer.Clock.LocalTime
        ' Freight and discount start at "0" because Recalcular reads LbFrete with CDbl and
        ' TxtDesconto as a rate. If the new text differs from the current one, setting TxtDesconto
        ' fires TxtDesconto_TextChanged, which queries Parametros and runs Recalcular while the
        ' grid is still empty.
        LbFrete.Text = 0
        TxtDesconto.Text = 0
        LbDesconto.Text = 0
        TxtPedido.Text = arqped
        
        ' Each row gets the built-in resource image unless the module's Imagem path exists on
        ' disk, in which case that file is loaded instead. The path itself goes into the last
        ' column either way.
        Dim img As Image = My.Resources.image
        For i As Integer = 0 To (ListaModulos.Count - 1)
            img = My.Resources.image
            If System.IO.File.Exists(ListaModulos(i).Imagem) = True Then
                img = Image.FromFile(ListaModulos(i).Imagem)
            End If

            ' Column order (image, code, description, quantity, unit price, line total, image
            ' path) is what Recalcular (column 5) and pdProduto_PrintPage (columns 1 to 5) rely on
            ' by position. Prices are stored as "0.00" text, so 12.5 becomes "12.50".
            Me.DtvOrca.Rows.Add(img,
                                ListaModulos(i).Codigo,
                                ListaModulos(i).Descricao,
                                ListaModulos(i).Quantidade,
                                ListaModulos(i).Valor.ToString("0.00"),
                                ListaModulos(i).ValorTotal.ToString("0.00"),
                                ListaModulos(i).Imagem)
        Next

        'PREENCHE CLIENTE
        PreencherCliente(arqclient)
        'PREENCHE CONTATO
        PreencherContato(arqcontato)
        'PREENCHER ENDEREÇO DE FATURAMENTO
        PreencherEndereco(arqendereco)
        'PREENCHER ENDEREÇO DE ENTREGA
        PreencherEndereco2(arqendereco2)
        'PREENCHER ENDEREÇO DE COBRANCA
        PreencherEndereco3(arqendereco3)
        'PREENCHER OBSERVAÇÕES
        PreencherObs(arqobs)

        ' Must come after the address fillers, because it decides each checkbox by comparing the
        ' address labels with the "..." placeholder.
        VerificaChkEndereco()

        'RECALCULAR VALORES
        Recalcular()
    End Sub

    ''' <summary>
    ''' Splits "code;name;trade name;CNPJ;IE;country" into labels, with field 0 going to
    ''' LbCodClient. Once a semicolon is present it expects at least six fields. With no semicolon
    ''' the labels are left as they were, but the group is still shown and the string is still
    ''' stored in the drawing.
    ''' </summary>
    Private Sub PreencherCliente(info As String)
        Dim arrcliente() As String = Nothing
        Dim dados As String = Nothing
        Dim id As String

        ' Comparing a String with Nothing in VB treats Nothing as "", so both an empty and a
        ' Nothing string take the Else branch and hide the customer group.
        If info <> Nothing Then
            GrCliente.Visible = True
            arrcliente = info.Split(";")
            If arrcliente.Count > 1 Then
                LbNomeCliente.Text = arrcliente(1)
                LbFantasia.Text = arrcliente(2)
                ' Commas in CNPJ and IE are shown as dots, so "12,345,678" is displayed as
                ' "12.345.678".
                LbCnpj.Text = arrcliente(3).Replace(",", ".")
                LbIe.Text = arrcliente(4).Replace(",", ".")
                lbPais.Text = arrcliente(5)
                Me.LbCodClient.Text = arrcliente(0)
            End If
            ' CriarInfo gets the raw, unsplit string under the tag "cliente", so the drawing keeps
            ' every field, including the code.
            CriarInfo("cliente", info)
        Else
            GrCliente.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Fields 1 to 3 go to the contact name, phone and e-mail labels, and field 0 is not displayed.
    ''' Unlike PreencherCliente, empty input leaves the labels untouched and hides nothing.
    ''' </summary>
    Private Sub PreencherContato(info As String)
        Dim arrcontato() As String = Nothing
        Dim dados As String = Nothing
        Dim id As String

        If info <> Nothing Then
            arrcontato = info.Split(";")
            If arrcontato.Count > 1 Then
                LbContato.Text = arrcontato(1)
                LbTel.Text = arrcontato(2)
                LbEmail.Text = arrcontato(3)
            End If
            CriarInfo("contato", info)
        End If

    End Sub

    ''' <summary>
    ''' Trim lets a whitespace-only string count as empty, so it is neither shown nor stored. Fields
    ''' 1 to 6 go to street, number, district, city, state and CEP, so seven fields are expected
    ''' once a semicolon is present. Line feeds are removed, so "Rua A" followed by a line feed
    ''' shows as "Rua A".
    ''' </summary>
    Private Sub PreencherEndereco(info As String)
        Dim arrend() As String = Nothing
        Dim dados As String = Nothing
        Dim id As String

        If Trim(info) <> Nothing Then
            arrend = info.Split(";")
            If arrend.Count > 1 Then
                ' The street field may carry "street|complement". The bar is kept in the label and
                ' split only when printing.
                LbEndereco.Text = arrend(1).Replace(vbLf, "")
                LbNumero.Text = arrend(2).Replace(vbLf, "")
                LbBairro.Text = arrend(3).Replace(vbLf, "")
                LbCidade.Text = arrend(4).Replace(vbLf, "")
                LbUf.Text = arrend(5).Replace(vbLf, "")
                LbCEP.Text = arrend(6).Replace(vbLf, "")
            End If
            CriarInfo("endereco", info)
        End If
    End Sub

    ''' <summary>
    ''' Same seven-field layout as PreencherEndereco, written to the second set of labels. It is
    ''' stored under its own tag "endereco2", so the drawing keeps a separate record for each
    ''' address kind.
    ''' </summary>
    Private Sub PreencherEndereco2(info As String)
        Dim arrend() As String = Nothing
        Dim dados As String = Nothing
        Dim id As String

        If Trim(info) <> Nothing Then
            arrend = info.Split(";")
            If arrend.Count > 1 Then
                LbEndereco2.Text = arrend(1).Replace(vbLf, "")
                LbNumero2.Text = arrend(2).Replace(vbLf, "")
                LbBairro2.Text = arrend(3).Replace(vbLf, "")
                LbCidade2.Text = arrend(4).Replace(vbLf, "")
                LbUf2.Text = arrend(5).Replace(vbLf, "")
                LbCEP2.Text = arrend(6).Replace(vbLf, "")
            End If
            CriarInfo("endereco2", info)
        End If
    End Sub

    ''' <summary>
    ''' Same layout again for the third set of labels, stored under the tag "endereco3".
    ''' </summary>
    Private Sub PreencherEndereco3(info As String)
        Dim arrend() As String = Nothing
        Dim dados As String = Nothing
        Dim id As String

        If Trim(info) <> Nothing Then
            arrend = info.Split(";")
            If arrend.Count > 1 Then
                LbEndereco3.Text = arrend(1).Replace(vbLf, "")
                LbNumero3.Text = arrend(2).Replace(vbLf, "")
                LbBairro3.Text = arrend(3).Replace(vbLf, "")
                LbCidade3.Text = arrend(4).Replace(vbLf, "")
                LbUf3.Text = arrend(5).Replace(vbLf, "")
                LbCEP3.Text = arrend(6).Replace(vbLf, "")
            End If
            CriarInfo("endereco3", info)
        End If
    End Sub

    ''' <summary>
    ''' When no notes string is supplied, builds a default note and stores it in both TxtObs and the
    ''' drawing. Otherwise the given text is used as is.
    ''' </summary>
    Private Sub PreencherObs(info As String)
        Dim arrvend() As String = Nothing
        Dim Nome As String = Nothing
        Dim RamalVen As String = Nothing
        Dim TelefoneVen As String = Nothing
        Dim CelularVen As String = Nothing
        Dim EmailVen As String = Nothing
        Dim id As String

        ' Default note: the column-2 value of the first Parametros row whose first column is
        ' "obs", followed by the extension, phone, mobile and e-mail of the Usuarios row whose
        ' first column equals LbVendedor. That is why the load sets LbVendedor before calling
        ' this.
        If Trim(info) = Nothing Then
            Dim sql As String = "SELECT * FROM Parametros"
            ' SqlDataAdapter.Fill opens the shared connection itself when it is closed and closes
            ' it again afterwards, so no explicit Open is needed here.
            Dim oCmd As New SqlCommand(sql, conexão)
            Dim Daptador As New SqlDataAdapter(oCmd)
            Dim dtsevento As New DataSet
            Daptador.Fill(dtsevento, "Parametros") '"Localizar código"
            ' Only the first "obs" row counts, because the loop exits on the first match.
            For Each row As DataRow In dtsevento.Tables("Parametros").Rows
                If Trim(row(0).ToString) = "obs" Then
                    Nome = Trim(row(2).ToString)
                    Exit For
                End If
            Next
            Dim sqlL As String = "SELECT * FROM Usuarios"
            Dim oCmdL As New SqlCommand(sqlL, conexão)
            Dim DaptadorL As New SqlDataAdapter(oCmdL)
            Dim dtsevento2 As New DataSet
            DaptadorL.Fill(dtsevento2, "usuarios") '"Localizar código"
            If dtsevento2.Tables("usuarios").Rows.Count <> 0 Then
                ' The table was filled as "usuarios" and is read here as "Usuarios". DataSet table
                ' lookup ignores case when only one table matches, so both refer to the same
                ' table. When several users match, the last one's details are used.
                For Each row As DataRow In dtsevento2.Tables("Usuarios").Rows
                    If LbVendedor.Text = Trim(row(0).ToString) Then
                        RamalVen = Trim(row(3).ToString)
                        TelefoneVen = Trim(row(5).ToString)
                        CelularVen = Trim(row(6).ToString)
                        EmailVen = Trim(row(7).ToString)
                    End If
                Next
                ' For example, with the parameter text "Prazo 10 dias" and a matching user, the
                ' result is that text, a blank line, the extension, then "Telefone: ...",
                ' "Celular: ..." and "Email: ..." on separate lines. With no matching user those
                ' labels still appear with empty values.
                Nome = Nome & vbNewLine & vbNewLine & RamalVen & vbNewLine & "Telefone: " & TelefoneVen & vbNewLine & "Celular: " & CelularVen & vbNewLine & "Email: " & EmailVen
            End If
            CriarInfo("obs", Nome)
            TxtObs.Text = Nome
        Else
            CriarInfo("obs", info)
            TxtObs.Text = info
        End If
    End Sub


    ''' <summary>
    ''' Stores info in the active drawing's current space on a DBText whose text equals tipo,
    ''' keeping the value in that text's XData under the application name "DADOS". If such a text
    ''' already carries a "DADOS" entry followed by a string, only its XData is replaced. Otherwise
    ''' a new tagged text is created at the origin on layer "INFO".
    ''' </summary>
    Private Sub CriarInfo(ByVal tipo As String, ByVal info As String)

        Dim acDoc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim acCurEd As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim acCurDb As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database

        Dim controle As Boolean = False
        Dim check As Boolean = False
        Dim xdatos As Autodesk.AutoCAD.DatabaseServices.ResultBuffer

        ' One transaction covers both the search and the creation. Returning right after Commit
        ' leaves the Using block, which disposes the transaction.
        Using acTrans As Autodesk.AutoCAD.DatabaseServices.Transaction = acCurDb.TransactionManager.StartTransaction()

            Dim acBlkTbl As Autodesk.AutoCAD.DatabaseServices.BlockTable

            'Open Model space for write
            Dim acBlkTblRec As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord = CType(acTrans.GetObject(acCurDb.CurrentSpaceId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite), Autodesk.AutoCAD.DatabaseServices.BlockTableRecord)
            Dim objId As Autodesk.AutoCAD.DatabaseServices.ObjectId
            Dim objE As Autodesk.AutoCAD.DatabaseServices.Entity
            For Each objId In acBlkTblRec

                objE = acTrans.GetObject(objId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                If TypeOf objE Is Autodesk.AutoCAD.DatabaseServices.DBText Then
                    Dim dbText As Autodesk.AutoCAD.DatabaseServices.DBText = objE
                    Dim xstext As String = Nothing


                    xdatos = dbText.XData
                    Dim ss As String = dbText.TextString
                    ' The match is on the exact visible text, so a text reading "cliente" is the
                    ' record for the customer string.
                    If ss = tipo Then
                        check = True
                        If IsNothing(xdatos) = False Then
                            For Each xdato As Autodesk.AutoCAD.DatabaseServices.TypedValue In xdatos
                                If TypeOf xdato.Value Is String Then
                                    ' In AutoCAD XData, group code 1001 carries a registered
                                    ' application name and 1000 carries a string. The controle
                                    ' flag makes a 1000 value count only once the "DADOS" header
                                    ' has been seen.
                                    If xdato.TypeCode = 1001 And Trim(xdato.Value) = "DADOS" Then
                                        controle = True
                                    ElseIf xdato.TypeCode = 1000 And controle = True Then
                                        xstext = xdato.Value
                                        ' The new buffer holds just the header and the new string,
                                        ' so the previous stored value for "DADOS" is replaced as
                                        ' a whole.
                                        Dim newXDatum() As Autodesk.AutoCAD.DatabaseServices.TypedValue = {New Autodesk.AutoCAD.DatabaseServices.TypedValue(1001, "DADOS"),
                                                                                                  New Autodesk.AutoCAD.DatabaseServices.TypedValue(1000, info)}
                                        xdatos = New Autodesk.AutoCAD.DatabaseServices.ResultBuffer(newXDatum)
                                        dbText.XData = xdatos
                                        acTrans.Commit()
                                        Return
                                    End If
                                End If
                            Next
                            ' Scanning stops at the first tagged text that has any XData. If that
                            ' XData had no "DADOS" pair, the code falls through and appends a
                            ' second tagged text.
                            Exit For
                        End If
                    End If
                End If
            Next


            ' A new record is a text placed at the origin whose visible content is the tag, for
            ' example "obs".
            Dim acDBText As New Autodesk.AutoCAD.DatabaseServices.DBText
            acDBText.TextString = tipo
            acDBText.Position = New Autodesk.AutoCAD.Geometry.Point3d(0.0, 0.0, 0.0)


            Dim acLyrTbl As Autodesk.AutoCAD.DatabaseServices.LayerTable
            acLyrTbl = acTrans.GetObject(acCurDb.LayerTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)

            ' The "INFO" layer is reused when it exists. Otherwise it is created with the new
            ' text's default color and added to the transaction before the text is assigned to it.
            If acLyrTbl.Has("INFO") = True Then
                acDBText.Layer = "INFO"
            Else

                Dim acLyrTblRec As Autodesk.AutoCAD.DatabaseServices.LayerTableRecord = New Autodesk.AutoCAD.DatabaseServices.LayerTableRecord()
                Dim acObjIdColl As Autodesk.AutoCAD.DatabaseServices.ObjectId
                acLyrTbl.UpgradeOpen()
                With acLyrTblRec
                    .Name = "INFO"
                    .Color = acDBText.Color
                    acObjIdColl = acLyrTbl.Add(acLyrTblRec)

                    acTrans.AddNewlyCreatedDBObject(acLyrTblRec, True)

                End With

                acDBText.Layer = acLyrTblRec.Name

            End If


            ' The text must belong to the database before XData can be attached to it, so it is
            ' appended and registered with the transaction first.
            Dim objectId As Autodesk.AutoCAD.DatabaseServices.ObjectId = acBlkTblRec.AppendEntity(acDBText)
            acTrans.AddNewlyCreatedDBObject(acDBText, True)


            ' AutoCAD accepts XData only for a registered application name, so "DADOS" is ensured
            ' here before the buffer is assigned. This runs in its own nested transaction while
            ' the outer one is still open.
            AddRegAppTableRecord("DADOS")
            Dim xdata As New Autodesk.AutoCAD.DatabaseServices.ResultBuffer(New Autodesk.AutoCAD.DatabaseServices.TypedValue(1001, "DADOS"),
                   New Autodesk.AutoCAD.DatabaseServices.TypedValue(1000, info))

            acDBText.XData = xdata

            'Save the new object to the database 
            acTrans.Commit()
        End Using

    End Sub
    ''' <summary>
    ''' Ensures the drawing's RegAppTable has a record named regAppName. The table is read first and
    ''' upgraded to write only when the name is missing, so repeated calls add nothing.
    ''' </summary>
    Private Sub AddRegAppTableRecord(ByVal regAppName As String)


        Dim acDoc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim acCurEd As Autodesk.AutoCAD.EditorInput.Editor = acDoc.Editor
        Dim acCurDb As Autodesk.AutoCAD.DatabaseServices.Database = acDoc.Database

        Dim acTrans As Autodesk.AutoCAD.DatabaseServices.Transaction = acDoc.TransactionManager.StartTransaction()
        Using acTrans
            ' Get the RegAppTable for the current drawing, open it for 
            ' write, as we may need to write a new RegApp to it.

            Dim acRegAppTbl As Autodesk.AutoCAD.DatabaseServices.RegAppTable
            acRegAppTbl = acTrans.GetObject(acCurDb.RegAppTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead, False)

            ' If the required registered application does not 
            ' exist, create it.

            If Not acRegAppTbl.Has(regAppName) Then

                ' The RegAppId table record does not exist, so 
                ' change the RegAppTable to write mode and create
                ' a RegAppTableRecord.

                acRegAppTbl.UpgradeOpen()
                Dim acRegAppTblRec As Autodesk.AutoCAD.DatabaseServices.RegAppTableRecord = New Autodesk.AutoCAD.DatabaseServices.RegAppTableRecord()
                acRegAppTblRec.Name = regAppName
                acRegAppTbl.Add(acRegAppTblRec)
                acTrans.AddNewlyCreatedDBObject(acRegAppTblRec, True)

            End If
            ' The commit also happens when nothing was added, which ends the read-only case
            ' normally.
            acTrans.Commit()
        End Using

    End Sub

    'BOTÃO SAIR
    Private Sub btnSair_Click(sender As System.Object, e As System.EventArgs) Handles btnSair.Click
        ' Deletes this order code's Temp row, then disposes the form. The connection is closed
        ' before opening because SqlConnection.Open throws on an already open connection. Any
        ' error is swallowed, so the form is disposed whatever happens.
        Try

            conexão.Close()
            conexão.Open()
            Dim sql As String = "DELETE FROM Temp WHERE Codigo=@Codigo"
            Dim oCmd As New SqlCommand(sql, conexão)
            oCmd.Parameters.AddWithValue("@Codigo", Me.TxtPedido.Text)
            Dim i As Integer = oCmd.ExecuteNonQuery()
            conexão.Close()
        Catch ex As Exception
            IsNothing(ex)
        End Try
        Me.Dispose()
    End Sub

    Private Sub btnDel_Click(sender As System.Object, e As System.EventArgs) Handles btnCustos.Click
        ' Opens the shared frmRel modally and returns once it closes.
        frmRel.ShowDialog()
    End Sub

    ''' <summary>
    ''' After FrmAddCliente closes, re-reads the customer, contact and first address strings. The
    ''' second and third addresses are not reloaded here.
    ''' </summary>
    Private Sub btnCliente_Click(sender As System.Object, e As System.EventArgs) Handles btnCliente.Click
        Dim addcliente As New FrmAddCliente
        addcliente.ShowDialog()
        PreencherCliente(arqclient)
        PreencherContato(arqcontato)
        PreencherEndereco(arqendereco)
    End Sub

    ''' <summary>
    ''' Sums column 5 of every grid row, takes the discount as rate × total / 100, and writes the
    ''' gross total to LbTotal and the net total to LbValor. For example, rows of 100.00 and 50.00
    ''' with a rate of 10 give LbDesconto "15.00", LbTotal "150.00" and LbValor "135.00".
    ''' </summary>
    Private Sub Recalcular()

        Dim p As Double = 0
        Dim dtvXls As DataGridView
        Dim desconto As Double
        Dim valorfrete As Double = CDbl(Me.LbFrete.Text)
        For Each row As DataGridViewRow In Me.DtvOrca.Rows
            ' Cell values are "0.00" strings. Adding them to a Double relies on VB's implicit
            ' conversion, which reads them with the current culture.
            p = p + (row.Cells(5).Value)
        Next
        ' The rate text is converted implicitly to Double when passed to CalcPercentual, so "10"
        ' becomes 10.
        Me.LbDesconto.Text = CalcPercentual(p, Me.TxtDesconto.Text).ToString("0.00")
        desconto = CDbl(Me.LbDesconto.Text)
        Me.LbTotal.Text = p.ToString("0.00")
        p = p - desconto
        Me.LbValor.Text = p.ToString("0.00")

    End Sub

    'BOTÃO IMPRIMIR 
    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click
        'VALIDAÇÃO PARA VERIFICAR SE EXISTE ITEM A SER LISTADO
        If (Me.DTvorca.Rows.Count <= 0) Then
            MsgBox("Nenhum Item na lista!" & vbNewLine & "Adicione produtos para orçamento.", MsgBoxStyle.Exclamation)
        Else
            Dim print As New FrmPrint
            Dim pdproduto As New PrintDocument
            ' A new PrintDocument and handler are created on every click, so handlers never pile
            ' up on one document.
            AddHandler pdproduto.PrintPage, AddressOf pdProduto_PrintPage
            print.PrintPreviewControl1.Document = pdproduto

            pdproduto.DocumentName = "Orçamento"

            print.ShowDialog()

            ' The preview has already run the page handler through every page, leaving the cursors
            ' at the end. Without this reset a real print would start past the last row. The p
            ' reset here is the form field, not Recalcular's local p.
            LinhaAtual = 0
            paginaatual = 1
            soma = False
            p = 0

            If print.DialogResult = Windows.Forms.DialogResult.OK Then
                PrintDialog1.Document = pdproduto
                If PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    pdproduto.DocumentName = "Orçamento"
                    pdproduto.PrintController = PrintDialog1.Document.PrintController
                    pdproduto.Print()
                End If
            End If

            ' Reset again after printing so the next click starts from row 0 and page 1.
            LinhaAtual = 0
            paginaatual = 1
            soma = False
            p = 0
        End If
    End Sub

    ''' <summary>
    ''' Index of the next notes line to print. It persists across page events so notes that overflow
    ''' one page continue on the next.
    ''' </summary>
    Dim p As Integer = 0
    ''' <summary>
    ''' Draws one page: the logo, the place-and-date line and, on page 1 only, the customer and
    ''' checked address blocks with the header text and proposal number. Then it draws the footer
    ''' and item rows starting at LinhaAtual, setting HasMorePages when space runs out. After the
    ''' last row it draws the totals once and the notes lines. Any exception is shown in a message
    ''' box and ends the page without requesting more, so printing stops.
    ''' </summary>
    Sub pdProduto_PrintPage(sender As Object, e As PrintPageEventArgs)

        Try
            Dim municipio As String = GetConfig("municipio")
            Dim path_empresa As String = Nothing
            Dim logo As String = Nothing
            Dim empresa As String = Nothing
            Dim endereco As String = Nothing
            Dim cep As String = Nothing
            Dim fone As String = Nothing
            Dim telefone As String
            Dim contato As String = Nothing
            Dim cabecalho As String = Nothing
            Dim email As String = Nothing
            Dim obs As String = TxtObs.Text

            Dim QtdLinhas As Integer = Me.DtvOrca.Rows.Count

            Dim dados As String = Nothing
            Dim info_emp() As String = Nothing

            ' With a non-blank first line in the company file, its fields are split, and the logo,
            ' name, address, CEP, phone, e-mail, municipality and header are still read from config.
            If System.IO.File.Exists(arqempresa) = True Then
                Dim arquivo As System.IO.StreamReader = New System.IO.StreamReader(arqempresa)
                dados = arquivo.ReadLine
                arquivo.Close()
                If Trim(dados) <> "" Then
                    info_emp = dados.Split(";")
                    If info_emp.Count > 1 Then
                    End If
                    cabecalho = GetConfig("cabecalho")
                End If
            End If

            ' Company details come from GetConfig on every page, so each page's footer reflects
            ' the current configuration.
            logo = GetConfig("logo")
            empresa = GetConfig("nome")
            endereco = GetConfig("endereco")
            cep = GetConfig("cep")
            telefone = GetConfig("telefone1")
            email = GetConfig("e-mail")
            cabecalho = GetConfig("cabecalho")
            municipio = GetConfig("municipio")
continuar2:

            Dim card As Single = 0
            Dim carditem As Single = 0
            Dim cruzar As Single
            Dim constr As Single
            Dim cruzarb As Single
            Dim constrb As Single
            Dim renumerareg As Boolean = False
            Dim printborda As Boolean = False
            Dim controle As Integer
            Dim indice As Integer
            Dim SQLEmpresa As String
            Dim vlrtotal As Double = 0
            Dim item As Integer = 0
            Dim substr As String = Nothing
            Dim postxt As Integer
            Dim posint As Integer
            Dim verreg As Integer
            Dim regs As Double = 0
            Dim alt_reg As Double = 0
            Dim alt_table As Integer = 0
            Dim cruzar_a2 As Single = 0
            Dim cruzar_a3 As Single = 0
            Dim a2 As Single
            Dim cruzar_b2 As Single = 0
            Dim cruzar_b3 As Single = 0
            Dim b2 As Single
            Dim maxx As Integer
            Dim cruzaralt As Integer
            Dim pages As Integer
            Dim comando As String
            Dim ContaReg As Integer
            Dim contcob As Integer = 0
            Dim bmp As Image = Nothing
            Dim reg As Integer = 1
            Dim r As Integer = 0
            Dim medidas As Double = 0
            Dim arredonda As Integer = 0
            Dim stringf As String = Nothing
            Dim coluna3length As Integer = 0
            Dim prosseguir As Boolean = False

            Dim novapag As Boolean = False

            Dim cruzarx As Single = 0
            Dim cruzary As Single = 0
            Dim cruzarwidth As Single = 0
            Dim cruzarheigth As Single = 0
            Dim carditem_a As Single = 0
            Dim MarginPage As Single = 0

            ' Only marge_y2 is used, and the footer starts 30 units below the bottom margin.
            Dim marge_x1 As Single = e.MarginBounds.Left - 80
            Dim marge_y1 As Single = e.MarginBounds.Top + 100
            Dim marge_x2 As Single = e.MarginBounds.Right - 80
            Dim marge_y2 As Single = e.MarginBounds.Bottom

            Dim pen As New Pen(Color.Black, 1)
            Dim font8b As Font
            Dim font10b As Font
            Dim font9b As Font
            Dim font8n As Font
            Dim font7n As Font

            Dim cvalor As Integer = 0
            Dim posy As Integer = 10
            Dim posx As Integer = 20

            Dim f As Integer = 0


            font8b = New Font("Arial Narrow", 8, FontStyle.Bold)
            font10b = New Font("Arial Narrow", 10, FontStyle.Bold)
            font9b = New Font("Arial Narrow", 9, FontStyle.Bold)
            font8n = New Font("Calibri", 8)
            font7n = New Font("Arial Narrow", 8)

            Dim img As Image
            Dim path As String
            Dim corx As Integer
            Dim cory As Integer
            Dim cornewWidth As Integer
            Dim cornewHeigth As Integer
            Dim DestRect As Rectangle
            Dim DestPoint As System.Windows.Point

            ' The logo is scaled into a 250×60 box at (20,10). Using disposes the image after
            ' drawing, so the file is not kept open between pages.
            If System.IO.File.Exists(logo) = True Then
                DestRect = New Rectangle(posx, posy, 250, 60)
                DestPoint = New System.Windows.Point(posx, posy)
                Using logoImg As Image = Image.FromFile(logo)
                    e.Graphics.DrawImage(logoImg, DestRect)
                End Using
            End If

            'EMPRESA DATA ATUAL DD-NNNN DE MMMM DE  AAAA
            e.Graphics.DrawString(municipio & ", " & DateTime.Now.Day.ToString & " de " & MonthName(Date.Now.Month) & " de  " & DateTime.Now.Year.ToString, font7n,
                                  Brushes.Black, posx + 630, 50, New StringFormat)

            ' posy goes from 10 to 20, and on page 1 to 100 for the "Cliente" line. Each following
            ' label line moves down 17.
            posy = posy + 10
            If paginaatual = 1 Then
                posy = posy + 80
                e.Graphics.DrawString("Cliente: ", font8b, Brushes.Black, posx, posy, New StringFormat)
                e.Graphics.DrawString(LbNomeCliente.Text, font7n, Brushes.Black, posx + 100, posy,
                                      New StringFormat)

                posy = posy + 17
                e.Graphics.DrawString("Contato: ", font8b, Brushes.Black, posx, posy,
                                      New StringFormat)
                e.Graphics.DrawString(LbContato.Text, font7n, Brushes.Black, posx + 100,
                                     posy, New StringFormat)

                posy = posy + 17
                e.Graphics.DrawString("Telefone: ", font8b, Brushes.Black, posx, posy,
                                      New StringFormat)
                e.Graphics.DrawString(LbTel.Text, font7n, Brushes.Black, posx + 100,
                                              posy, New StringFormat)

                posy = posy + 17
                e.Graphics.DrawString("E-mail: ", font8b, Brushes.Black, posx, posy,
                                      New StringFormat)
                e.Graphics.DrawString(LbEmail.Text, font7n, Brushes.Black, posx + 100,
                                              posy, New StringFormat)


                ' Tax IDs and the billing address print only when this box is checked. The NFe and
                ' purchase-order lines are added only when their text boxes are non-empty.
                If chkFaturamento.Checked = True Then

                    posy = posy + 17
                    e.Graphics.DrawString("CNPJ: ", font8b, Brushes.Black, posx, posy,
                                      New StringFormat)
                    e.Graphics.DrawString(LbCnpj.Text, font7n, Brushes.Black, posx + 100,
                                                  posy, New StringFormat)

                    posy = posy + 17
                    e.Graphics.DrawString("IE: ", font8b, Brushes.Black, posx, posy,
                                              New StringFormat)
                    e.Graphics.DrawString(LbIe.Text, font7n, Brushes.Black, posx + 100,
                                                  posy, New StringFormat)

                    If txtNfe.Text <> "" Then
                        posy = posy + 17
                        e.Graphics.DrawString("Nfe: ", font8b, Brushes.Black, posx, posy,
                                                  New StringFormat)
                        e.Graphics.DrawString(txtNfe.Text, font7n, Brushes.Black, posx + 100,
                                                      posy, New StringFormat)
                    End If

                    If txtOrdComp.Text <> "" Then
                        posy = posy + 17
                        e.Graphics.DrawString("Ordem de compra: ", font8b, Brushes.Black, posx, posy,
                                                  New StringFormat)
                        e.Graphics.DrawString(txtOrdComp.Text, font7n, Brushes.Black, posx + 100,
                                                      posy, New StringFormat)
                    End If

                    posy = posy + 40
                    ' A street label of "Rua A|Sala 2" prints "Rua A" under Endereço and "Sala 2"
                    ' under Complemento. Without a bar the whole text goes under Endereço and the
                    ' complement column stays empty.
                    Dim arrayend() As String = LbEndereco.Text.Split("|")

                    e.Graphics.DrawString("Endereço de faturamento", font9b, Brushes.Black, posx, posy,
                                                  New StringFormat)

                    posy = posy + 17
                    e.Graphics.DrawString("CEP: ", font8b, Brushes.Black, posx, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString("Endereço: ", font8b, Brushes.Black, posx + 150, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString("Numero: ", font8b, Brushes.Black, posx + 500, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString("Complemento: ", font8b, Brushes.Black, posx + 580, posy,
                                                      New StringFormat)


                    posy = posy + 17
                    e.Graphics.DrawString(LbCEP.Text, font7n, Brushes.Black, posx, posy,
                                                      New StringFormat)
                    ' IIf evaluates both branches, which is harmless here because Split always
                    ' returns at least one element.
                    e.Graphics.DrawString(IIf(arrayend.Count > 1, arrayend(0), LbEndereco.Text), font7n, Brushes.Black, posx + 150,
                                                      posy, New StringFormat)
                    e.Graphics.DrawString(LbNumero.Text, font7n, Brushes.Black, posx + 500, posy,
                                                      New StringFormat)
                    If arrayend.Count > 1 Then
                        e.Graphics.DrawString(arrayend(1), font7n, Brushes.Black, posx + 580, posy,
                                                          New StringFormat)
                    End If

                    posy = posy + 20
                    e.Graphics.DrawString("Bairro: ", font8b, Brushes.Black, posx, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString("Cidade: ", font8b, Brushes.Black, posx + 150, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString("UF: ", font8b, Brushes.Black, posx + 500, posy,
                                                      New StringFormat)

                    posy = posy + 17
                    e.Graphics.DrawString(LbBairro.Text, font7n, Brushes.Black, posx, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString(LbCidade.Text, font7n, Brushes.Black, posx + 150, posy,
                                          New StringFormat)
                    e.Graphics.DrawString(LbUf.Text, font7n, Brushes.Black, posx + 500, posy, New StringFormat)
                End If


                ' Second address block, printed only when its box is checked, using the same
                ' column positions and bar split as the first.
                If chkentrega.Checked = True Then
                    posy = posy + 40
                    Dim arrayend() As String = LbEndereco2.Text.Split("|")

                    e.Graphics.DrawString("Endereço de Entrega", font9b, Brushes.Black, posx, posy,
                                          New StringFormat)

                    posy = posy + 17
                    e.Graphics.DrawString("CEP: ", font8b, Brushes.Black, posx, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString("Endereço: ", font8b, Brushes.Black, posx + 150, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString("Numero: ", font8b, Brushes.Black, posx + 500, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString("Complemento: ", font8b, Brushes.Black, posx + 580, posy,
                                                      New StringFormat)

                    posy = posy + 17
                    e.Graphics.DrawString(LbCEP2.Text, font7n, Brushes.Black, posx, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString(IIf(arrayend.Count > 1, arrayend(0), LbEndereco2.Text), font7n, Brushes.Black, posx + 150,
                                                      posy, New StringFormat)
                    e.Graphics.DrawString(LbNumero2.Text, font7n, Brushes.Black, posx + 500, posy,
                                                      New StringFormat)
                    If arrayend.Count > 1 Then
                        e.Graphics.DrawString(arrayend(1), font7n, Brushes.Black, posx + 580, posy,
                                          New StringFormat)
                    End If

                    posy = posy + 20
                    e.Graphics.DrawString("Bairro: ", font8b, Brushes.Black, posx, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString("Cidade: ", font8b, Brushes.Black, posx + 150, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString("UF: ", font8b, Brushes.Black, posx + 500, posy,
                                                      New StringFormat)

                    posy = posy + 17
                    e.Graphics.DrawString(LbBairro2.Text, font7n, Brushes.Black, posx, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString(LbCidade2.Text, font7n, Brushes.Black, posx + 150, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString(LbUf2.Text, font7n, Brushes.Black, posx + 500, posy,
                                                      New StringFormat)

                End If
                ' Third address block, with the same layout and bar split.
                If chkcobranca.Checked = True Then
                    posy = posy + 40
                    Dim arrayend() As String = LbEndereco3.Text.Split("|")

                    e.Graphics.DrawString("Endereço de Cobrança", font9b, Brushes.Black, posx, posy,
                                                  New StringFormat)

                    posy = posy + 17
                    e.Graphics.DrawString("CEP: ", font8b, Brushes.Black, posx, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString("Endereço: ", font8b, Brushes.Black, posx + 150, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString("Numero: ", font8b, Brushes.Black, posx + 500, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString("Complemento: ", font8b, Brushes.Black, posx + 580, posy,
                                                      New StringFormat)

                    posy = posy + 17
                    e.Graphics.DrawString(LbCEP3.Text, font7n, Brushes.Black, posx, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString(IIf(arrayend.Count > 1, arrayend(0), LbEndereco3.Text), font7n, Brushes.Black, posx + 150,
                                                      posy, New StringFormat)
                    e.Graphics.DrawString(LbNumero3.Text, font7n, Brushes.Black, posx + 500, posy,
                                                      New StringFormat)
                    If arrayend.Count > 1 Then
                        e.Graphics.DrawString(arrayend(1), font7n, Brushes.Black, posx + 580, posy,
                                          New StringFormat)
                    End If


                    posy = posy + 20
                    e.Graphics.DrawString("Bairro: ", font8b, Brushes.Black, posx, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString("Cidade: ", font8b, Brushes.Black, posx + 150, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString("UF: ", font8b, Brushes.Black, posx + 500, posy,
                                                      New StringFormat)

                    posy = posy + 17
                    e.Graphics.DrawString(LbBairro3.Text, font7n, Brushes.Black, posx, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString(LbCidade3.Text, font7n, Brushes.Black, posx + 150, posy,
                                                      New StringFormat)
                    e.Graphics.DrawString(LbUf3.Text, font7n, Brushes.Black, posx + 500, posy,
                                                      New StringFormat)

                End If

                posy = posy + 40

                'Pontua Parte de Cima
                e.Graphics.DrawString(cabecalho, font7n, Brushes.Black, posx, posy, New StringFormat)


                posy = posy + 35
                e.Graphics.DrawString("Proposta Nº: " & TxtPedido.Text, font8b, Brushes.Black, posx + 650, posy, New StringFormat)

            End If

            marge_y2 = marge_y2 + 30

            Dim width As Integer
            Dim RectWidth As Integer = Nothing

            Dim barra As String = Nothing
            Dim bstring As Integer = 0

            e.Graphics.DrawLine(pen, posx, marge_y2, posx + 780, marge_y2)


            barra = empresa
            ' Centering estimates 5 units per character. A 40-character name is taken as 200 wide,
            ' so on an 850-wide page it starts at 425 − 100 = 325.
            bstring = barra.Length * 5
            e.Graphics.DrawString(empresa, font8n, Brushes.Black, e.PageBounds.Width / 2 - (bstring / 2), marge_y2, New StringFormat)

            marge_y2 = marge_y2 + 17
            barra = endereco & " - " & cep
            bstring = barra.Length * 5
            e.Graphics.DrawString(endereco & " - " & cep, font8n, Brushes.Black, e.PageBounds.Width / 2 - (bstring / 2), marge_y2, New StringFormat)

            marge_y2 = marge_y2 + 17
            barra = telefone & " - " & email
            bstring = barra.Length * 5
            e.Graphics.DrawString(telefone & " - " & email, font8n, Brushes.Black, e.PageBounds.Width / 2 - (bstring / 2), marge_y2, New StringFormat)
            e.Graphics.DrawString("Pagina : " & paginaatual, font8n, Brushes.Black, posx + 700, marge_y2, New StringFormat)

            ' Cells are 40 units high, and this format centres each value vertically inside them.
            Dim formataCentral As New StringFormat()
            formataCentral.Alignment = StringAlignment.Near
            formataCentral.LineAlignment = StringAlignment.Center


            Dim bmp2 As Image = Nothing

            Dim count As Integer = 1
            Dim autoi As String = Nothing
            Dim adicionarPula As Boolean = False

            ' The first pass of each page draws the column header, and every later pass draws one
            ' item. carditem is local and starts at 0 on each call, so a continuation page puts
            ' its header at 105 when LinhaAtual is above 1, and 35 below posy otherwise.
            While LinhaAtual < DtvOrca.Rows.Count

                If adicionarPula = False Then

                    adicionarPula = True

                    If LinhaAtual > 1 Then
                        carditem = carditem + 105
                    Else
                        carditem = posy + 35
                    End If
                    count = 1
                    posy = carditem
                    e.Graphics.DrawString("Item", font8b,
                                          Brushes.Black, posx, posy, New StringFormat)

                    e.Graphics.DrawString("Código", font8b,
                                           Brushes.Black, posx + 50, posy, New StringFormat)

                    e.Graphics.DrawString("Descrição", font8b, Brushes.Black, posx + 150, posy,
                                          New StringFormat)

                    e.Graphics.DrawString("Qtde", font8b, Brushes.Black, posx + 480, posy,
                                          New StringFormat)

                    e.Graphics.DrawString("Vl. Unitário", font8b, Brushes.Black, posx + 570, posy,
                                          New StringFormat)

                    e.Graphics.DrawString("Vl. Total", font8b, Brushes.Black, posx + 700, posy,
                                              New StringFormat)

                    posy = posy + 20
                    e.Graphics.DrawLine(pen, posx, posy, posx + 780, posy)
                    posy = posy + 3


                    posy = posy + 17
                    e.Graphics.DrawLine(pen, posx, posy, posx + 780, posy)

                    ' The first item's row starts 3 units under the line beneath the header.
                    carditem = posy + 3

                Else

                    ' The first item under a header uses carditem as it stands, and each next item
                    ' sits 60 lower. A header line at 300 puts item 1 at 303 and item 2 at 363.
                    If count > 1 Then
                        carditem = carditem + 60
                    Else
                        posy = posy + 50
                    End If

                    DestRect = New Rectangle(posx, carditem, 50, 40)
                    ' The item number is LinhaAtual + 1, so numbering continues across pages
                    ' instead of restarting.
                    e.Graphics.DrawString(Me.LinhaAtual + 1, font7n, Brushes.Black, DestRect, formataCentral)

                    DestRect = New Rectangle(posx + 50, carditem, 80, 40)
                    ' The DataGridView indexer takes the column first, then the row.
                    e.Graphics.DrawString(DtvOrca(1, LinhaAtual).Value, font7n, Brushes.Black, DestRect, formataCentral)

                    DestRect = New Rectangle(posx + 150, carditem, 320, 40)
                    e.Graphics.DrawString(DtvOrca(2, LinhaAtual).Value, font7n, Brushes.Black, DestRect, formataCentral)

                    DestRect = New Rectangle(posx + 480, carditem, 150, 40)
                    e.Graphics.DrawString(DtvOrca(3, LinhaAtual).Value, font7n, Brushes.Black, DestRect, formataCentral)

                    DestRect = New Rectangle(posx + 570, carditem, 150, 40)
                    e.Graphics.DrawString("R$ " & DtvOrca(4, LinhaAtual).Value, font7n, Brushes.Black, DestRect, formataCentral)

                    DestRect = New Rectangle(posx + 700, carditem, 150, 40)
                    e.Graphics.DrawString("R$ " & DtvOrca(5, LinhaAtual).Value, font7n, Brushes.Black, DestRect, formataCentral)
                    count = count + 1
                    LinhaAtual = LinhaAtual + 1

                    ' The row just drawn already counts and LinhaAtual has already moved past it.
                    ' On an 1100-high page, a row whose top passes 810 ends the page, and the next
                    ' page starts at the following row without drawing totals here.
                    If carditem + 290 > e.PageBounds.Height Then
                        paginaatual = paginaatual + 1
                        printpages = paginaatual
                        e.HasMorePages = True
                        Exit Sub
                    End If

                End If
            End While

            ' Totals and notes are drawn only after every grid row has been printed.
            If LinhaAtual = QtdLinhas Then
                carditem = carditem + 70
                If soma = False Then
                    'TOTAL GERAL
                    e.Graphics.DrawLine(pen, posx, carditem, posx + 780, carditem)
                    ' With a discount, both the gross LbTotal and the net LbValor are printed.
                    ' Without one, only LbValor is printed, which then equals the gross total.
                    If CDbl(TxtDesconto.Text) > 0 Then

                        e.Graphics.DrawString("Total geral: ", font8b, Brushes.Black, posx + 612, carditem + 3, New StringFormat)
                        e.Graphics.DrawString("R$ " & Me.LbTotal.Text, font8b, Brushes.Black, posx + 700, carditem + 3, New StringFormat)


                        carditem = carditem + 17


                        e.Graphics.DrawString("Total geral da proposta com descontos especiais e impostos inclusos: ", font8b, Brushes.Black, posx + 351, carditem + 3, New StringFormat)
                        e.Graphics.DrawString("R$ " & Me.LbValor.Text, font8b, Brushes.Black, posx + 700, carditem + 3, New StringFormat)

                    Else

                        e.Graphics.DrawString("Total Geral: ", font8b, Brushes.Black, posx + 610, carditem + 3, New StringFormat)
                        e.Graphics.DrawString("R$ " & Me.LbValor.Text, font8b, Brushes.Black, posx + 700, carditem + 3, New StringFormat)

                    End If
                    soma = True
                End If

                carditem = carditem + 25
                e.Graphics.DrawLine(pen, posx, carditem, posx + 780, carditem)

                carditem = carditem + 30


                ' Notes are split on line feeds, so a carriage return from a CRLF pair stays at
                ' the end of each piece.
                Dim arrobs() As String = obs.Split(ChrW(10))

                ' When p is above 0 the notes are continuing from an earlier page, and all
                ' remaining lines are drawn without a bottom check. On the first pass, drawing
                ' stops and another page is requested once carditem + 85 exceeds the page height,
                ' for example past 1015 on an 1100-high page, with p left at the next line.
                If p > 0 Then
                    While p < arrobs.Count
                        DestRect = New Rectangle(posx, carditem, 800, 17)
                        e.Graphics.DrawString(arrobs(p), font7n, Brushes.Black, DestRect, New StringFormat())
                        carditem = carditem + 17
                        p = p + 1
                    End While
                Else
                    While p < arrobs.Count

                        If carditem + 85 > e.PageBounds.Height Then
                            paginaatual = paginaatual + 1
                            printpages = paginaatual
                            e.HasMorePages = True
                            Exit While
                        End If

                        DestRect = New Rectangle(posx, carditem, 800, 17)
                        e.Graphics.DrawString(arrobs(p), font7n, Brushes.Black, DestRect, New StringFormat())
                        carditem = carditem + 17

                        p = p + 1
                    End While
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a new 50×50 bitmap stretched from the input without keeping its aspect ratio. The
    ''' input is not disposed, so the caller owns both images.
    ''' </summary>
    Public Shared Function ResizeImage(InputImage As Image) As Image
        Dim InputImage2 As Image = InputImage
        Return (New Bitmap(InputImage2, New Size(50, 50)))
    End Function

    ''' <summary>
    ''' Requires an order code and a customer whose name is not the "..." placeholder. It fills
    ''' FrmAddPedido with the form's summary. On OK and a Yes confirmation it updates the existing
    ''' pedidos row or inserts a new one, then closes the form.
    ''' </summary>
    Private Sub btnGerar_Click(sender As System.Object, e As System.EventArgs) Handles btnGerar.Click
        Dim arq_orc As String = Nothing

        If Me.TxtPedido.Text = Nothing Or Me.TxtPedido.Text = "" Then
            MsgBox("O campo Pedido está vazio! Ingresse o código do pedido.", MsgBoxStyle.Exclamation, "Atenção")
        ElseIf Me.LbNomeCliente.Text = Nothing Or Me.LbNomeCliente.Text = "..." Then
            MsgBox("Não há clientes adicionados ao orçamento.", MsgBoxStyle.Exclamation, "Atenção")
        Else

            Dim addpedido As New FrmAddPedido
            Dim status As String = addpedido.status
            Dim sql As String = Nothing
            Dim nome As String = Nothing
            Dim newid As String = Nothing

            addpedido.RdProposta.Checked = True
            addpedido.LbPedido.Text = Me.TxtPedido.Text
            addpedido.LbVendedor.Text = Me.LbVendedor.Text
            addpedido.LbData.Text = Me.LbData.Text
            addpedido.LbCodCliente.Text = Me.LbCodClient.Text
            addpedido.LbNomeCliente.Text = Me.LbNomeCliente.Text
            addpedido.LbFrete.Text = Me.LbFrete.Text
            addpedido.LbDesconto.Text = Me.LbDesconto.Text
            addpedido.LbValor.Text = Me.LbValor.Text
            addpedido.ShowDialog()

            If addpedido.DialogResult = Windows.Forms.DialogResult.OK Then

                ' The path is the pedidos folder followed by the code and ".ped", and it is stored
                ' only when a new row is inserted.
                Dim Nome_arq = pedidos & Me.TxtPedido.Text & ".ped"

                Dim result As DialogResult = MsgBox("Deseja salvar as alterações deste pedido?", MsgBoxStyle.YesNo)

                If result = DialogResult.Yes Then
                    obbs = Me.TxtObs.Text
                    Try
                        ' Whether the order exists is decided from rows already loaded in
                        ' PedidosDS, where column 1 holds the order code, not by querying the
                        ' table.
                        For Each row As DataRow In PedidosDS.Tables("pedidos").Rows
                            If (row(1).ToString = Me.TxtPedido.Text) Then
                                conexão.Close()
                                conexão.Open()
                                Dim sql_update As String = "UPDATE pedidos SET [Frete]=@Frete" & _
                                    ",[DescPercent]=@DescPercent,[Desconto]=@Desconto" & _
                                    ",[Valor]=@Valor,[Obs]=@Obs,[Ordem]=@Ordem" & _
                                    ",[Nfe]=@Nfe WHERE [Pedido]=@Pedido"
                                Dim oCmd_up As New SqlCommand(sql_update, conexão)
                                ' Decimal commas become dots before storage, so "135,00" is sent
                                ' as "135.00".
                                oCmd_up.Parameters.AddWithValue("@Frete", Replace(Me.LbFrete.Text, ",", "."))
                                oCmd_up.Parameters.AddWithValue("@DescPercent", Replace(Me.TxtDesconto.Text, ",", "."))
                                oCmd_up.Parameters.AddWithValue("@Desconto", Replace(Me.LbDesconto.Text, ",", "."))
                                oCmd_up.Parameters.AddWithValue("@Valor", Replace(Me.LbValor.Text, ",", "."))
                                ' If(obbs, "") makes the parameter an empty string instead of
                                ' Nothing.
                                oCmd_up.Parameters.AddWithValue("@Obs", If(obbs, ""))
                                oCmd_up.Parameters.AddWithValue("@Ordem", Me.txtOrdComp.Text)
                                oCmd_up.Parameters.AddWithValue("@Nfe", Me.txtNfe.Text)
                                oCmd_up.Parameters.AddWithValue("@Pedido", Me.TxtPedido.Text)
                                Dim j As Integer = oCmd_up.ExecuteNonQuery()
                                conexão.Close()
                                MsgBox("Pedido atualizado com sucesso!", MsgBoxStyle.Information)
                                ' Jumps past the insert to the shared close step inside the same
                                ' Try.
                                GoTo fechar
                            End If
                        Next

                        conexão.Close()
                        conexão.Open()
                        sql = "INSERT INTO pedidos ([ID],[Pedido],[Vendedor],[Data],[Cliente],[NomeCliente],[Frete]," & _
                            "[DescPercent],[Desconto],[Valor],[Status],[Obs],[LocalFile],[Ordem],[Nfe]) VALUES (" & _
                            "@ID,@Pedido,@Vendedor,@Data,@Cliente,@NomeCliente,@Frete," & _
                            "@DescPercent,@Desconto,@Valor,@Status,@Obs,@LocalFile,@Ordem,@Nfe)"
                        Dim oCmd As New SqlCommand(sql, conexão)
                        oCmd.Parameters.AddWithValue("@ID", Indice)
                        oCmd.Parameters.AddWithValue("@Pedido", Me.TxtPedido.Text)
                        oCmd.Parameters.AddWithValue("@Vendedor", Me.LbVendedor.Text)
                        oCmd.Parameters.AddWithValue("@Data", Me.LbData.Text)
                        oCmd.Parameters.AddWithValue("@Cliente", Me.LbCodClient.Text)
                        oCmd.Parameters.AddWithValue("@NomeCliente", Me.LbNomeCliente.Text)
                        oCmd.Parameters.AddWithValue("@Frete", Me.LbFrete.Text.Replace(",", "."))
                        oCmd.Parameters.AddWithValue("@DescPercent", Me.TxtDesconto.Text.Replace(",", "."))
                        oCmd.Parameters.AddWithValue("@Desconto", Me.LbDesconto.Text.Replace(",", "."))
                        oCmd.Parameters.AddWithValue("@Valor", Me.LbValor.Text.Replace(",", "."))
                        ' The status comes from the dialog's CheckStatus, and the ID comes from
                        ' Indice.
                        oCmd.Parameters.AddWithValue("@Status", addpedido.CheckStatus)
                        oCmd.Parameters.AddWithValue("@Obs", If(obbs, ""))
                        oCmd.Parameters.AddWithValue("@LocalFile", Nome_arq)
                        oCmd.Parameters.AddWithValue("@Ordem", Me.txtOrdComp.Text)
                        oCmd.Parameters.AddWithValue("@Nfe", Me.txtNfe.Text)
                        Dim i As Integer = oCmd.ExecuteNonQuery()
                        conexão.Close()
                        MsgBox("Pedido salvo com sucesso!", MsgBoxStyle.Information)
' Both the update and the insert paths reach this label. Closing raises FormClosing, which deletes
' the Temp row.
fechar:
                        Me.Close()
                    Catch ex As Exception
                        MsgBox(ex.Message & " -- " & ex.ToString)
                    End Try
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' An empty box is reset to "0", which fires this handler again with "0". Recalcular then
    ''' recomputes LbDesconto from the gross total, so the value set in the first branch does not
    ''' last.
    ''' </summary>
    Private Sub TxtDesconto_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtDesconto.TextChanged
        If Me.TxtDesconto.Text = Nothing Or Me.TxtDesconto.Text = "" Then
            Me.TxtDesconto.Text = 0
            Me.LbDesconto.Text = 0
        Else
            Me.LbDesconto.Text = CalcPercentual(Me.LbValor.Text, Me.TxtDesconto.Text)
        End If

        Dim arrend() As String = Nothing
        Dim dados As String = Nothing
        Dim id As String

        Dim sql As String = "SELECT * FROM Parametros"
        Dim oCmd As New SqlCommand(sql, conexão)
        Dim Daptador As New SqlDataAdapter(oCmd)
        Dim dtsevento As New DataSet
        ' Parametros is queried on every text change to read the maximum allowed discount.
        Daptador.Fill(dtsevento, "Parametros") '"Localizar código"
        For Each row As DataRow In dtsevento.Tables("Parametros").Rows

            If row(0).ToString = "desconto" Then

                ' The limit is column 2 of the "desconto" row. With a limit of 15, typing 20 shows
                ' "Digite um valor até: 15" and resets the box to 0, which re-enters this handler.
                If CDbl(Me.TxtDesconto.Text) > CDbl(row(2).ToString) Then
                    MsgBox("Digite um valor até: " & CDbl(row(2).ToString))
                    Me.TxtDesconto.Text = 0
                End If

            End If

        Next

        Recalcular()

    End Sub

    ''' <summary>
    ''' A comma is allowed as the decimal separator. CDbl later reads it with the current culture's
    ''' separator.
    ''' </summary>
    Private Sub TxtDesconto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDesconto.KeyPress
        If Not Char.IsNumber(e.KeyChar) And Not e.KeyChar = Chr(Keys.Back) And Not e.KeyChar = "," Then
            ' Apenas números, Backspace e vírgula podem ser informados 
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns taxa × valor / 100, so a total of 150 with a rate of 10 gives 15. Text arguments are
    ''' converted to Double at the call, and non-numeric text throws InvalidCastException.
    ''' </summary>
    Private Function CalcPercentual(ByVal valor As Double, ByVal taxa As Double) As Double
        Dim calc As Double = (taxa) * (valor / 100)
        Return calc
    End Function

    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkentrega.CheckedChanged
        ' All three address checkboxes route to ChkEnderecos, so visibility is always recomputed
        ' from all three at once.
        ChkEnderecos()
    End Sub

    Private Sub chkcobranca_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkcobranca.CheckedChanged
        ChkEnderecos()
    End Sub

    Private Sub chkFaturamento_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkFaturamento.CheckedChanged
        ChkEnderecos()
    End Sub

    ''' <summary>
    ''' The eight branches cover every combination of the three boxes, so each address group is
    ''' visible exactly when its own checkbox is checked.
    ''' </summary>
    Public Sub ChkEnderecos()
        If chkentrega.Checked = True And chkcobranca.Checked = False And chkFaturamento.Checked = False Then
            GrEntrega.Visible = True
            GrCobranca.Visible = False
            GrFaturamento.Visible = False

        ElseIf chkentrega.Checked = False And chkcobranca.Checked = True And chkFaturamento.Checked = False Then
            GrEntrega.Visible = False
            GrCobranca.Visible = True
            GrFaturamento.Visible = False

        ElseIf chkentrega.Checked = True And chkcobranca.Checked = True And chkFaturamento.Checked = False Then
            GrCobranca.Visible = True
            GrEntrega.Visible = True
            GrFaturamento.Visible = False

        ElseIf chkentrega.Checked = True And chkcobranca.Checked = True And chkFaturamento.Checked = True Then
            GrCobranca.Visible = True
            GrEntrega.Visible = True
            GrFaturamento.Visible = True

        ElseIf chkentrega.Checked = False And chkcobranca.Checked = True And chkFaturamento.Checked = True Then
            GrEntrega.Visible = False
            GrCobranca.Visible = True
            GrFaturamento.Visible = True

        ElseIf chkentrega.Checked = True And chkcobranca.Checked = False And chkFaturamento.Checked = True Then
            GrEntrega.Visible = True
            GrCobranca.Visible = False
            GrFaturamento.Visible = True

        ElseIf chkentrega.Checked = False And chkcobranca.Checked = False And chkFaturamento.Checked = True Then
            GrEntrega.Visible = False
            GrCobranca.Visible = False
            GrFaturamento.Visible = True

        ElseIf chkentrega.Checked = False And chkcobranca.Checked = False And chkFaturamento.Checked = False Then
            GrEntrega.Visible = False
            GrCobranca.Visible = False
            GrFaturamento.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The "..." placeholder means no address was loaded. Each change of Checked fires
    ''' ChkEnderecos, and the final call covers the case where no box changed state.
    ''' </summary>
    Private Sub VerificaChkEndereco()
        If LbEndereco.Text <> "..." Then
            chkFaturamento.Checked = True
        Else
            chkFaturamento.Checked = False
        End If

        If LbEndereco2.Text <> "..." Then
            chkentrega.Checked = True
        Else
            chkentrega.Checked = False
        End If

        If LbEndereco3.Text <> "..." Then
            chkcobranca.Checked = True
        Else
            chkcobranca.Checked = False
        End If
        ChkEnderecos()
    End Sub

    ''' <summary>
    ''' Unlocks the notes for editing. The two notes buttons toggle so that only one of them is
    ''' enabled at a time.
    ''' </summary>
    Private Sub BtnEditObs_Click(sender As System.Object, e As System.EventArgs) Handles BtnEditObs.Click
        TxtObs.ReadOnly = False
        TxtObs.BackColor = Color.White
        BtnEditObs.Enabled = False
        BtnSalvarObs.Enabled = True
    End Sub

    ''' <summary>
    ''' Locks the notes again. Only non-empty text is stored to arqobs and the drawing, so clearing
    ''' the box keeps the previously stored notes.
    ''' </summary>
    Private Sub BtnSalvarObs_Click(sender As System.Object, e As System.EventArgs) Handles BtnSalvarObs.Click
        TxtObs.ReadOnly = True
        TxtObs.BackColor = Color.WhiteSmoke
        BtnEditObs.Enabled = True
        BtnSalvarObs.Enabled = False
        If TxtObs.Text <> Nothing Then
            arqobs = TxtObs.Text
            CriarInfo("obs", arqobs)
        End If
    End Sub

    ''' <summary>
    ''' Returns column 3 of the last usuarios row whose first column exactly equals User, without
    ''' trimming, or Nothing when no row matches.
    ''' </summary>
    Private Function VerificaVendedor(ByVal User As String) As String
        Dim result As String = Nothing

        Dim sql As String = "SELECT * FROM usuarios"
        Dim oCmd As New SqlCommand(sql, conexão)
        Dim Daptador As New SqlDataAdapter(oCmd)
        Dim dtsevento As New DataSet

        Daptador.Fill(dtsevento, "usuarios") '"Localizar código"

        For Each row As DataRow In dtsevento.Tables("usuarios").Rows
            If row(0).ToString = User Then
                result = row(3).ToString
            End If
        Next

        Return result

    End Function

    ''' <summary>
    ''' Handling this event stops DataGridView from showing its default error dialog when a cell
    ''' value cannot be displayed.
    ''' </summary>
    Private Sub DtvOrcamento_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles DtvOrca.DataError

    End Sub

    ''' <summary>
    ''' Needs a customer code, which CInt converts. Type 1 opens the first address kind for editing.
    ''' The first address is reloaded even after the warning, so its labels always match
    ''' arqendereco.
    ''' </summary>
    Private Sub btnEditEnd_Click(sender As System.Object, e As System.EventArgs) Handles btnEditEnd.Click
        If LbCodClient.Text <> "..." Then
            Dim edita As New FrmEnderecos
            edita.CodigoClient = CInt(Me.LbCodClient.Text)
            edita.TipoEnd = 1
            edita.ShowDialog()
        Else
            MsgBox("Primeiro adicione o cliente no orçamento!", MsgBoxStyle.Exclamation)
        End If
        PreencherEndereco(arqendereco)
    End Sub

    ''' <summary>
    ''' Same flow for the second address kind with type 2, then reloads arqendereco2.
    ''' </summary>
    Private Sub btnEditEnd2_Click(sender As System.Object, e As System.EventArgs) Handles btnEditEnd2.Click

        If LbCodClient.Text <> "..." Then
            Dim edita As New FrmEnderecos
            edita.CodigoClient = CInt(Me.LbCodClient.Text)
            edita.TipoEnd = 2
            edita.ShowDialog()

        Else
            MsgBox("Primeiro adicione o cliente no orçamento!", MsgBoxStyle.Exclamation)
        End If
        PreencherEndereco2(arqendereco2)
    End Sub

    ''' <summary>
    ''' Same flow for the third address kind with type 3, then reloads arqendereco3.
    ''' </summary>
    Private Sub btnEditEnd3_Click(sender As System.Object, e As System.EventArgs) Handles btnEditEnd3.Click
        If LbCodClient.Text <> "..." Then
            Dim edita As New FrmEnderecos
            edita.CodigoClient = CInt(Me.LbCodClient.Text)
            edita.TipoEnd = 3
            edita.ShowDialog()
        Else
            MsgBox("Primeiro adicione o cliente no orçamento!", MsgBoxStyle.Exclamation)
        End If
        PreencherEndereco3(arqendereco3)
    End Sub

    Private Sub DtvOrca_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DtvOrca.CellEndEdit


    End Sub

    ''' <summary>
    ''' Runs on every close, including the one after saving, and deletes the Temp row for the
    ''' current order code. Errors are swallowed so closing is never blocked.
    ''' </summary>
    Private Sub FrmOrcamento_Close(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.FormClosing
        Try
            conexão.Close()
            conexão.Open()
            Dim sql As String = "DELETE FROM Temp WHERE Codigo=@Codigo"
            Dim oCmd As New SqlCommand(sql, conexão)
            oCmd.Parameters.AddWithValue("@Codigo", Me.TxtPedido.Text)
            Dim i As Integer = oCmd.ExecuteNonQuery()
            conexão.Close()
        Catch ex As Exception
            IsNothing(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the grid, customer and notes, assigns a new code from GerarCodigo and enables saving.
    ''' A later save then inserts a new row unless that code is already in PedidosDS.
    ''' </summary>
    Private Sub btnDuplicar_Click(sender As System.Object, e As System.EventArgs) Handles btnDuplicar.Click

        Dim resposta As DialogResult = MsgBox("Deseja copiar este formulário para um novo orçamento?", MsgBoxStyle.YesNo)

        If resposta = DialogResult.Yes Then

            Me.TxtPedido.Text = GerarCodigo()

            MsgBox("Orçamento Copiado! " & vbNewLine & "Novo código de pedido: " & Me.TxtPedido.Text, MsgBoxStyle.Information)

            Me.btnGerar.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Wired to the double-click event despite its name. Only the image column opens the picker,
    ''' whose filter lists pairs of description and pattern.
    ''' </summary>
    Private Sub DtvOrca_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtvOrca.CellContentDoubleClick
        If (e.ColumnIndex = 0) Then
            OpenFileDialog1.Filter = "(Image Files)|*.jpg;*.png;*.bmp;*.gif;*.ico|Jpg, | *.jpg|Png, | *.png|Bmp, | *.bmp|Gif, | *.gif|Ico | *.ico"
            OpenFileDialog1.ShowDialog()
        End If
    End Sub

    'SELECIONAR ARQUIVO FileOK
    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        ' The picked file goes to the current row, which is the row of the double-clicked cell.
        ' The image is shown and its path is stored in column 6. Image.FromFile keeps the file
        ' open while the image is in use.
        imgloc = OpenFileDialog1.FileName
        DtvOrca(0, DtvOrca.CurrentRow.Index).Value = Image.FromFile(imgloc)
        DtvOrca(6, DtvOrca.CurrentRow.Index).Value = imgloc
    End Sub

    ''' <summary>
    ''' Shows a hand cursor and a tooltip over image-column cells. Row index -1 is the header row
    ''' and is excluded.
    ''' </summary>
    Private Sub DtvOrca_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DtvOrca.CellMouseMove
        If (e.ColumnIndex = 0) And (e.RowIndex > -1) Then
            Me.Cursor = Cursors.Hand
            DtvOrca.ShowCellToolTips = True
            DtvOrca(0, e.RowIndex).ToolTipText = "MODIFICAR IMAGEM" + vbCrLf + "Use o duplo clique para modificar"
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub
End Class
