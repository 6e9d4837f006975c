' Saves and draws the material choices for one cabinet piece in the EditaMaterial form. Clicking
' Alterar first rewrites the piece's extra-item rows in OutrosEscolhidosTabelas from the DtvOutros
' grid. It then updates the matching dbo.Pecas rows, and for some piece names also related rows,
' with the board, facing and edge-band values held in form fields. ParametrosPeca builds one
' shared parameter set for every one of those UPDATE statements, so each update differs only in
' the piece name and type it targets. The btnPlaca paint handler draws the chosen board's image
' and caption from the semicolon-separated text in the button's Tag.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the eleven parameters that the dbo.Pecas UPDATE text expects. The material, facing and
    ''' edge-band values come from form fields rather than arguments, so they are the same for every
    ''' piece updated in one click. Only the piece name and the Outros count vary per call.
    ''' </summary>
    Private Sub ParametrosPeca(Comando As SqlCommand, PecaFiltro As String, QtdOutros As Integer)
        Comando.Parameters.AddWithValue("@Material", Trim(Chapa))
        Comando.Parameters.AddWithValue("@RevestimentoExt", Trim(RevestimentoExt))
        Comando.Parameters.AddWithValue("@RevestimentoInt", Trim(RevestimentoInt))
        Comando.Parameters.AddWithValue("@FitaEsq", Trim(FitaEsq))
        Comando.Parameters.AddWithValue("@FitaDir", Trim(FitaDir))
        Comando.Parameters.AddWithValue("@FitaAcima", Trim(FitaSup))
        Comando.Parameters.AddWithValue("@FitaAbaixo", Trim(FitaInf))
        ' The count is sent as text, so an Integer 0 becomes "0" and SQL Server converts it to the
        ' column type.
        Comando.Parameters.AddWithValue("@Outros", Trim(CStr(QtdOutros)))
        Comando.Parameters.AddWithValue("@Peca", Trim(RTrim(LTrim(PecaFiltro))))
        Comando.Parameters.AddWithValue("@NomeTabela", Trim(RTrim(LTrim(NomeTabela))))
        ' @Tipo always starts from the type box, and a caller that targets the other type
        ' overwrites the value after this call.
        Comando.Parameters.AddWithValue("@Tipo", Trim(RTrim(LTrim(txtTipo.Text))))
    End Sub

    ''' <summary>
    ''' Runs in two phases. First it deletes and reinserts the extra items for the current piece.
    ''' Then it updates one or more dbo.Pecas rows, chosen by the type box and the trimmed PecaAtual
    ''' name. No transaction wraps the commands, so rows written before a failed or zero-row update
    ''' stay in the database.
    ''' </summary>
    Private Sub btnAltera_Click() Handles btnAltera.Click
        Try
            Dim Cod As String = Nothing
            Dim V As Double = 0
            Dim V1 As Double = 0
            Dim Vtotal As Double = 0
            Dim Forma As String = Nothing
            Dim T As String = Nothing
            Dim VF As Double = 0
            Dim VQ As Double = 0
            Dim Vu As Double = 0
            Dim L As Integer = 0
            Dim D1 As Double = 0
            Dim D2 As Double = 0

            ' R is never assigned after this line, so every piece update below writes Outros as 0.
            Dim R As Integer = 0

            ' Closing before opening gives a freshly opened connection even when an earlier click
            ' left via Exit Sub with the connection still open.
            conexão.Close()
            conexão.Open()

            ' apaga regsitro


            Dim APagar As String = "DELETE FROM dbo.OutrosEscolhidosTabelas Where lTRIM(RTRIM(Peca)) =@Peca and  RTRIM(LTRIM(NomeTabela)) = @NomeTabela And  Ltrim(Rtrim(TipoMovel)) = @TipoMovel"
            ' Removes every stored item for this piece, table and furniture type, so the grid
            ' contents fully replace them. The trimmed comparisons on both sides make padded
            ' column values still match.
            Dim CmdApaga As New SqlCommand(APagar, conexão)
            CmdApaga.Parameters.AddWithValue("@Peca", RTrim(LTrim(PecaAtual)))
            CmdApaga.Parameters.AddWithValue("@NomeTabela", LTrim(RTrim(NomeTabela)))
            CmdApaga.Parameters.AddWithValue("@TipoMovel", RTrim(LTrim(txtTipo.Text)))

            ' For a DELETE, ExecuteNonQuery returns the number of rows removed, so a piece with no
            ' earlier items returns 0 and the message is not shown.
            If CmdApaga.ExecuteNonQuery < 0 Then
                MsgBox("Nada foi deletado em outros")
            End If
            Dim TexCodPeca As String = Mid(CodigoPeca, 1, 20)

            ' outros
            For I As Integer = 0 To DtvOutros.RowCount - 1

                ' Column order in DtvOutros: code, description, unit value, quantity, fixing type,
                ' three distances, side, diameter and depth. Line feeds are stripped from the text
                ' cells before they are stored.
                Cod = Trim(DtvOutros.Rows(I).Cells(0).Value).Replace(vbLf, "")
                Forma = Trim(DtvOutros.Rows(I).Cells(1).Value).Replace(vbLf, "")
                ' The string from the cell is converted to Double by Visual Basic's implicit
                ' conversion, which uses the current culture's decimal separator.
                V = Trim(DtvOutros.Rows(I).Cells(2).Value.ToString)
                V1 = Trim(DtvOutros.Rows(I).Cells(3).Value.ToString)
                ' For example, a unit value of 2.5 and a quantity of 4 give a total of 10.
                Vtotal = V * V1
                T = Trim(DtvOutros.Rows(I).Cells(4).Value).Replace(vbLf, "")
                VF = DtvOutros.Rows(I).Cells(5).Value
                VQ = DtvOutros.Rows(I).Cells(6).Value
                Vu = DtvOutros.Rows(I).Cells(7).Value
                L = DtvOutros.Rows(I).Cells(8).Value
                D1 = DtvOutros.Rows(I).Cells(9).Value
                D2 = DtvOutros.Rows(I).Cells(10).Value

                ' Only rows with a non-blank code and a positive quantity are inserted. A row
                ' whose quantity is 0 therefore drops out of the table once the earlier delete has
                ' run.
                If LTrim(RTrim(LCase(Cod))) <> "" And V1 > 0 Then ' cod tem q ser diff nulo e peças diff de 0
                    Try ' inserir código
                        Dim sql As String = "Insert Into dbo.OutrosEscolhidosTabelas (NomeTabela,Codigo,TipoMovel,Descricao,Peca,NomePeca,Valor,Quantidade, ValorTotal, TipoFix, Dist1, Dist2, Dist3, Lado, Diam, Prof ) VALUES (@NomeTabela, @Codigo ,@TipoMovel, @Descricao,@Peca,@NomePeca,@Valor,@Quantidade,@ValorTotal,@TipoFix,@Dist1,@Dist2,@Dist3,@Lado,@Diam,@Prof)"
                        Dim COMM1 As New SqlCommand(sql, conexão)
                        COMM1.Parameters.AddWithValue("@NomeTabela", If(NomeTabela, ""))
                        ' The stored code always begins with one space before the grid value.
                        COMM1.Parameters.AddWithValue("@Codigo", " " & Cod)
                        COMM1.Parameters.AddWithValue("@TipoMovel", txtTipo.Text)
                        COMM1.Parameters.AddWithValue("@Descricao", Forma)
                        COMM1.Parameters.AddWithValue("@Peca", RTrim(LTrim(txtCodigoPeca.Text)))
                        COMM1.Parameters.AddWithValue("@NomePeca", txtDescriPeca.Text)
                        ' Numbers are sent as strings with any comma replaced by a dot. In a
                        ' comma-decimal culture, 2.5 prints as "2,5" and is sent as "2.5".
                        COMM1.Parameters.AddWithValue("@Valor", V.ToString.Replace(",", "."))
                        COMM1.Parameters.AddWithValue("@Quantidade", V1.ToString.Replace(",", "."))
                        COMM1.Parameters.AddWithValue("@ValorTotal", Vtotal.ToString.Replace(",", "."))
                        COMM1.Parameters.AddWithValue("@TipoFix", T)
                        COMM1.Parameters.AddWithValue("@Dist1", VF.ToString.Replace(",", "."))
                        COMM1.Parameters.AddWithValue("@Dist2", VQ.ToString.Replace(",", "."))
                        COMM1.Parameters.AddWithValue("@Dist3", Vu.ToString.Replace(",", "."))
                        COMM1.Parameters.AddWithValue("@Lado", CStr(L))
                        COMM1.Parameters.AddWithValue("@Diam", D1.ToString.Replace(",", "."))
                        COMM1.Parameters.AddWithValue("@Prof", D2.ToString.Replace(",", "."))


                        ' A failed insert for one row only shows a message, and the loop continues
                        ' with the next row.
                        If COMM1.ExecuteNonQuery() <= 0 Then

                            MsgBox("Nada foi Inserido  em outros")

                        End If
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        MsgBox("Erro ao inserir itens na tabela: " + ex.Message)
                    End Try
                End If
            Next

            'placa principal
            If (conexão.State <> ConnectionState.Closed) Then
                conexão.Close()
            End If
            ' Reopens the connection before the dbo.Pecas updates, whatever state the insert loop
            ' left it in.
            conexão.Open()

            ' An INF fundo updates both the INF and the INT fundo rows. Because this test is a
            ' separate If, an INF fundo also reaches the non-INT branch below, so its INF row is
            ' updated again there.
            If LTrim(RTrim(txtTipo.Text)) = "INF" And LTrim(RTrim(PecaAtual)) = "fundo" Then

                Dim comand4 As String = "UPDATE dbo.Pecas SET Material= @Material, RevestimentoExt = @RevestimentoExt" &
                    ",RevestimentoInt =@RevestimentoInt" &
                    ",FitaEsq = @FitaEsq,FitaDir=@FitaDir" &
                    ",FitaAcima= @FitaAcima,FitaAbaixo=@FitaAbaixo" &
                    ", Outros = @Outros" &
                    " WHERE ((LTRIM(RTRIM(Peça)) = @Peca) and (RTRIM(LTRIM(NomeTabela)) = @NomeTabela ) and (Ltrim(Rtrim(tipo)) = @Tipo))"
                Dim comm17 As New SqlCommand(comand4, conexão)
                ParametrosPeca(comm17, PecaAtual, R)

                ' An update that matches no row shows a warning and leaves the method. The
                ' remaining updates are skipped and the success message is not shown.
                If comm17.ExecuteNonQuery() <= 0 Then

                    MsgBox("Nada foi atualizado na peça", MsgBoxStyle.Exclamation)

                    Exit Sub
                End If

                ' The second update targets the INT fundo row; the type box keeps showing INF.

                comand4 = "UPDATE dbo.Pecas SET Material= @Material, RevestimentoExt = @RevestimentoExt" &
                    ",RevestimentoInt =@RevestimentoInt" &
                    ",FitaEsq = @FitaEsq,FitaDir=@FitaDir" &
                    ",FitaAcima= @FitaAcima,FitaAbaixo=@FitaAbaixo" &
                    ", Outros = @Outros" &
                    " WHERE ((LTRIM(RTRIM(Peça)) = @Peca) and (RTRIM(LTRIM(NomeTabela)) = @NomeTabela ) and (Ltrim(Rtrim(tipo)) = @Tipo))"
                comm17 = New SqlCommand(comand4, conexão)
                ParametrosPeca(comm17, PecaAtual, R)
                ' Overwriting the value of the existing parameter keeps every other value
                ' identical to the INF update.
                comm17.Parameters("@Tipo").Value = "INT"

                If comm17.ExecuteNonQuery() <= 0 Then

                    MsgBox("Nada foi atualizado na peça", MsgBoxStyle.Exclamation)

                    Exit Sub
                End If

            End If
            ' For INT pieces, the piece name decides which rows change. A lateral, a fundo and any
            ' other name each update only their own row, while a prateleira also carries its
            ' values to the basei and topo rows.
            If LTrim(RTrim(txtTipo.Text)) = "INT" Then

                If LTrim(RTrim(PecaAtual)) = "lateral" Then

                    Dim comand4 As String = "UPDATE dbo.Pecas SET Material= @Material, RevestimentoExt = @RevestimentoExt" &
                        ",RevestimentoInt =@RevestimentoInt" &
                        ",FitaEsq = @FitaEsq,FitaDir=@FitaDir" &
                        ",FitaAcima= @FitaAcima,FitaAbaixo=@FitaAbaixo" &
                        ", Outros = @Outros" &
                        " WHERE ((LTRIM(RTRIM(Peça)) = @Peca) and (RTRIM(LTRIM(NomeTabela)) = @NomeTabela ) and (Ltrim(Rtrim(tipo)) = @Tipo))"
                    Dim comm17 As New SqlCommand(comand4, conexão)
                    ParametrosPeca(comm17, PecaAtual, R)

                    If comm17.ExecuteNonQuery() <= 0 Then

                        MsgBox("Nada foi atualizado na peça", MsgBoxStyle.Exclamation)

                        Exit Sub
                    End If

                ElseIf LTrim(RTrim(PecaAtual)) = "prateleira" Then

                    ' These three updates run in order: prateleira, then basei, then topo. If an
                    ' earlier one matches nothing, the later ones do not run.
                    Dim comand4 As String = "UPDATE dbo.Pecas SET Material= @Material, RevestimentoExt = @RevestimentoExt" &
                        ",RevestimentoInt =@RevestimentoInt" &
                        ",FitaEsq = @FitaEsq,FitaDir=@FitaDir" &
                        ",FitaAcima= @FitaAcima,FitaAbaixo=@FitaAbaixo" &
                        ", Outros = @Outros" &
                        " WHERE ((LTRIM(RTRIM(Peça)) = @Peca) and (RTRIM(LTRIM(NomeTabela)) = @NomeTabela ) and (Ltrim(Rtrim(tipo)) = @Tipo))"
                    Dim comm17 As New SqlCommand(comand4, conexão)
                    ParametrosPeca(comm17, PecaAtual, R)

                    If comm17.ExecuteNonQuery() <= 0 Then

                        MsgBox("Nada foi atualizado na peça", MsgBoxStyle.Exclamation)

                        Exit Sub
                    End If
                    ' basei and topo are passed by name, so PecaAtual stays on the shelf for the
                    ' next click on Alterar.
                    comand4 = "UPDATE dbo.Pecas SET Material= @Material, RevestimentoExt = @RevestimentoExt" &
                        ",RevestimentoInt =@RevestimentoInt" &
                        ",FitaEsq = @FitaEsq,FitaDir=@FitaDir" &
                        ",FitaAcima= @FitaAcima,FitaAbaixo=@FitaAbaixo" &
                        ", Outros = @Outros" &
                        " WHERE ((LTRIM(RTRIM(Peça)) = @Peca) and (RTRIM(LTRIM(NomeTabela)) = @NomeTabela ) and (Ltrim(Rtrim(tipo)) = @Tipo))"
                    comm17 = New SqlCommand(comand4, conexão)
                    ParametrosPeca(comm17, "basei", R)

                    If comm17.ExecuteNonQuery() <= 0 Then

                        MsgBox("Nada foi atualizado na peça", MsgBoxStyle.Exclamation)

                        Exit Sub
                    End If
                    comand4 = "UPDATE dbo.Pecas SET Material= @Material, RevestimentoExt = @RevestimentoExt" &
                        ",RevestimentoInt =@RevestimentoInt" &
                        ",FitaEsq = @FitaEsq,FitaDir=@FitaDir" &
                        ",FitaAcima= @FitaAcima,FitaAbaixo=@FitaAbaixo" &
                        ", Outros = @Outros" &
                        " WHERE ((LTRIM(RTRIM(Peça)) = @Peca) and (RTRIM(LTRIM(NomeTabela)) = @NomeTabela ) and (Ltrim(Rtrim(tipo)) = @Tipo))"
                    comm17 = New SqlCommand(comand4, conexão)
                    ParametrosPeca(comm17, "topo", R)

                    If comm17.ExecuteNonQuery() <= 0 Then

                        MsgBox("Nada foi atualizado na peça", MsgBoxStyle.Exclamation)

                        Exit Sub
                    End If

                ElseIf LTrim(RTrim(PecaAtual)) = "fundo" Then

                    Dim comand4 As String = "UPDATE dbo.Pecas SET Material= @Material, RevestimentoExt = @RevestimentoExt" &
                        ",RevestimentoInt =@RevestimentoInt" &
                        ",FitaEsq = @FitaEsq,FitaDir=@FitaDir" &
                        ",FitaAcima= @FitaAcima,FitaAbaixo=@FitaAbaixo" &
                        ", Outros = @Outros" &
                        " WHERE ((LTRIM(RTRIM(Peça)) = @Peca) and (RTRIM(LTRIM(NomeTabela)) = @NomeTabela ) and (Ltrim(Rtrim(tipo)) = @Tipo))"
                    Dim comm17 As New SqlCommand(comand4, conexão)
                    ParametrosPeca(comm17, PecaAtual, R)

                    If comm17.ExecuteNonQuery() <= 0 Then

                        MsgBox("Nada foi atualizado na peça", MsgBoxStyle.Exclamation)

                        Exit Sub
                    End If

                Else
                    Dim comand4 As String = "UPDATE dbo.Pecas SET Material= @Material, RevestimentoExt = @RevestimentoExt" &
                        ",RevestimentoInt =@RevestimentoInt" &
                        ",FitaEsq = @FitaEsq,FitaDir=@FitaDir" &
                        ",FitaAcima= @FitaAcima,FitaAbaixo=@FitaAbaixo" &
                        ", Outros = @Outros" &
                        " WHERE ((LTRIM(RTRIM(Peça)) = @Peca) and (RTRIM(LTRIM(NomeTabela)) = @NomeTabela ) and (Ltrim(Rtrim(tipo)) = @Tipo))"
                    Dim comm17 As New SqlCommand(comand4, conexão)
                    ParametrosPeca(comm17, PecaAtual, R)

                    If comm17.ExecuteNonQuery() <= 0 Then

                        MsgBox("Nada foi atualizado na peça", MsgBoxStyle.Exclamation)

                        Exit Sub
                    End If

                End If

            Else

                ' Every non-INT piece, INF included, updates its own row with the type from the
                ' box.
                Dim comand4 As String = "UPDATE dbo.Pecas SET Material= @Material, RevestimentoExt = @RevestimentoExt" &
                     ",RevestimentoInt =@RevestimentoInt" &
                     ",FitaEsq = @FitaEsq,FitaDir=@FitaDir" &
                     ",FitaAcima= @FitaAcima,FitaAbaixo=@FitaAbaixo" &
                     ", Outros = @Outros" &
                     " WHERE ((LTRIM(RTRIM(Peça)) = @Peca) and (RTRIM(LTRIM(NomeTabela)) = @NomeTabela ) and (Ltrim(Rtrim(tipo)) = @Tipo))"
                Dim comm17 As New SqlCommand(comand4, conexão)
                ParametrosPeca(comm17, PecaAtual, R)

                If comm17.ExecuteNonQuery() <= 0 Then

                    MsgBox("Nada foi atualizado na peça", MsgBoxStyle.Exclamation)

                    Exit Sub
                End If
                ' A non-INT lateral also copies the same values to the arremate row of the same
                ' table and type.
                If Trim(RTrim(LTrim(PecaAtual))) = "lateral" Then

                    comand4 = "UPDATE dbo.Pecas SET Material= @Material, RevestimentoExt = @RevestimentoExt" &
                    ",RevestimentoInt =@RevestimentoInt" &
                    ",FitaEsq = @FitaEsq,FitaDir=@FitaDir" &
                    ",FitaAcima= @FitaAcima,FitaAbaixo=@FitaAbaixo" &
                    ", Outros = @Outros" &
                    " WHERE ((LTRIM(RTRIM(Peça)) = @Peca) and (RTRIM(LTRIM(NomeTabela)) = @NomeTabela ) and (Ltrim(Rtrim(tipo)) = @Tipo))"
                    comm17 = New SqlCommand(comand4, conexão)
                    ParametrosPeca(comm17, "arremate", R)

                    If comm17.ExecuteNonQuery() <= 0 Then

                        MsgBox("Nada foi atualizado na peça", MsgBoxStyle.Exclamation)

                        Exit Sub
                    End If

                End If


            End If

            ' The connection is closed here only on the full success path. The early exits leave
            ' it open until the next click closes it.
            conexão.Close()
            MsgBox("Alterações gravadas!", MsgBoxStyle.Information)

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form without saving, so grid and material changes not written by Alterar are
    ''' lost.
    ''' </summary>
    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Paints the button face itself. It shows the image on the left as a square inset 5 pixels
    ''' from the edges, and the caption to its right. The Tag, when set, selects the image and
    ''' caption, and it also decides whether btnDelChapa is shown.
    ''' </summary>
    Private Sub btnPlaca_Paint(sender As Object, e As PaintEventArgs) Handles btnPlaca.Paint
        Try
            If Not IsNothing(btnPlaca.Tag) Then
                'retangulo
                Dim strCfg() As String = btnPlaca.Tag.ToString().Split(";")
                ' The Tag is split on ";". Index 1 is used as the caption and index 2 as the image
                ' file path, while index 0 is read but not used for drawing.
                If strCfg.Count > 1 Then
                    ' titulo
                    Dim font As Font
                    font = New Font("Arial", 10)
                    Dim cod As String = strCfg(0)
                    Dim fullpath As String = strCfg(2)
                    Dim texto As String = strCfg(1)
                    ' The image square's side is the button height minus 10. For a 200 by 60
                    ' button, the image covers 50 by 50 at (5,5), and the text box starts at x 70
                    ' with width 130 and height 50.
                    Dim rect As Rectangle = New Rectangle(5, 5, btnPlaca.Height - 10, btnPlaca.Height - 10)
                    Dim img As Bitmap = My.Resources.especial
                    ' When the path does not name an existing file, the built-in especial resource
                    ' image is drawn instead.
                    If File.Exists(fullpath) = True Then
                        img = Bitmap.FromFile(fullpath)
                    End If
                    e.Graphics.DrawImage(img, rect)
                    ' The bitmap is disposed right after drawing, so a file loaded from disk is
                    ' released before the next repaint.
                    img.Dispose()
                    rect = New Rectangle(btnPlaca.Height + 10, 5, btnPlaca.Width - (btnPlaca.Height + 10), btnPlaca.Height - 10)
                    Dim sf As New StringFormat()
                    ' Only vertical alignment is set, so the caption is centred top to bottom but
                    ' starts at the left edge of its box.
                    sf.LineAlignment = StringAlignment.Center
                    e.Graphics.DrawString(texto, font, Brushes.Black, rect, sf)
                End If
                ' The delete-board button appears whenever a Tag exists, even if it had too few
                ' parts to draw.
                btnDelChapa.Visible = True
            Else
                ' titulo
                Dim font As Font
                font = New Font("Arial", 10)
                Dim fullpath As String = ""
                ' Without a Tag, the resource image and the fixed caption "Sem Material" are drawn
                ' with the same layout as above.
                Dim texto As String = "Sem Material"
                Dim rect As Rectangle = New Rectangle(5, 5, btnPlaca.Height - 10, btnPlaca.Height - 10)
                Dim img As Bitmap = My.Resources.especial
                If File.Exists(fullpath) = True Then
                    img = Bitmap.FromFile(fullpath)
                End If
                e.Graphics.DrawImage(img, rect)
                rect = New Rectangle(btnPlaca.Height + 10, 5, btnPlaca.Width - (btnPlaca.Height + 10), btnPlaca.Height - 10)
                Dim sf As New StringFormat()
                sf.LineAlignment = StringAlignment.Center
                e.Graphics.DrawString(texto, font, Brushes.Black, rect, sf)
                ' With no board chosen, there is nothing to remove, so the delete button is
                ' hidden.
                btnDelChapa.Visible = False

            End If

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Any message shown here appears during painting, so it can repeat on each repaint of
            ' the button.
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
