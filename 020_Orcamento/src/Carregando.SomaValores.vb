' Prices one piece of a furniture module and adds its cost to the module's running total. The
' method looks up each edge-band code in the Fitas table, the sheet code in Chapas, the outer and
' inner covering codes in Revestimento, and each hardware item in outros, all through the shared
' connection `conexão`. Each lookup adds a cost to one of the form-level accumulators
' `ltpValorFita`, `ltpValorChapa` or `ltpValorRevest`, or to the local `vltotFerr`, and writes
' report rows into the grids of `frmRel`. Band lookups run before the sheet lookup because the
' sheet size is reduced by values read for the bands. At the end the four totals get their
' markups, and the result is added to the matching entry in `ListaModulos`, or a new entry is
' created.
Imports System.Data.SqlClient

Partial Public Class Carregando
    Inherits Form

    ''' <summary>
    ''' With `Acc` set, the piece is a standalone accessory: `Base` is its quantity and `Altura` its
    ''' unit price, and no database lookup runs. Otherwise the codes in `Ch`, `Rex`, `Rin`,
    ''' `B1`-`B4` and `Ferragens` are priced against the database. `revb` chooses between band
    ''' pricing (0) and covering the edges with the outer material (1). An exception in any lookup
    ''' shows a message and leaves through Exit Sub, which skips the module total update at the end.
    ''' </summary>
    Private Sub SomaValores(Modulo As String, DescriModulo As String, Ppeca As String, ByRef Base As Single, ByRef Altura As Single, Esp As Single, Ch As String, Rex As String, Rin As String, B1 As String, B2 As String, _
                            B3 As String, B4 As String, Ferragens As String, handle As String, Optional Acc As Boolean = False, Optional revb As Integer = 0)

        ' These are class fields, not locals, so they are zeroed here to hold only this piece's
        ' costs and keep them after return. `ltpValorAcc` is reset but gets no value in this
        ' method.
        ltpValor = 0
        ltpValorFita = 0
        ltpValorChapa = 0
        ltpValorRevest = 0
        ltpValorAcc = 0

        'Declarando Vars(Campos) e inicializando
        Dim B1b As String = Nothing, B2b As String = Nothing, B3b As String = Nothing, B4b As String = Nothing
        Dim preco1 As Single = 0
        ' Absolute copies of the piece size, used as band lengths. The sheet block later
        ' overwrites them with the reduced size, and the covering blocks read whichever values
        ' they hold by then.
        Dim baseFitas As Single = Math.Abs(Base)
        Dim alturaFitas As Single = Math.Abs(Altura)
        Dim dimensao5 As Single = 0
        Dim preco1re As Single = 0
        Dim areamdf2 As Single = 0
        Dim areamelamex As Single = 0
        Dim Valor3B As Single = 0
        Dim preco2re As Single = 0
        Dim Valor2B As Single = 0
        Dim areamelamex2 As Single = 0
        Dim Valor4B As Single = 0
        Dim preco3 As Single = 0
        Dim qtsb3 As Single = 0
        Dim valor3 As Single = 0
        Dim preco1b1 As Single = 0
        Dim qtsb1bv As Single = 0
        Dim valor1 As Single = 0
        Dim preco2b1 As Single = 0
        Dim qtsb4bv As Single = 0
        Dim valor4 As Single = 0
        Dim preco2bv As Single = 0
        Dim qtsb2bv As Single = 0
        Dim valor2 As Single = 0
        Dim preco As Single = 0
        Dim preco2 As Single = 0
        Dim vltotFerr As Single = 0
        Dim vltotfor As Single = 0
        Dim pedprevo As String = Nothing
        Dim pedprevdim As String = Nothing
        Dim larguraChap As Single = 0
        Dim alturaChap As Single = 0
        Dim p As Integer = 1
        ' Set when an outer or inner covering code is present. `reattacho` is one of the two
        ' conditions for the edge-covering loop.
        Dim reattacho As Boolean = False
        Dim reintacho As Boolean = False

        Dim descricao As String
        Dim vldchapatt, quantc, areatot, areamdf, distanciameio As Single
        Dim chaplastrada As Integer
        Dim descricao4re As String
        Dim vltotrev, areatot2, quantrt, valdesb As Single
        Dim descricao3re As String
        Dim vltotrev2, areatot3, quantrt2, valdesb2 As Single

        'Executando
        Dim reader As SqlDataReader
        Dim reader1 As SqlDataReader
        Dim reader2 As SqlDataReader
        Dim reader3 As SqlDataReader
        Dim reader4 As SqlDataReader
        Dim reader5 As SqlDataReader
        Dim reader6 As SqlDataReader
        Dim reader7 As SqlDataReader

        Dim cmd As String
        Dim cmd1 As String
        Dim cmd2 As String
        Dim cmd3 As String
        Dim cmd4 As String
        Dim cmd5 As String
        Dim cmd6 As String
        Dim cmd7 As String

        ' In accessory mode the two dimension parameters carry quantity and price instead. They
        ' are left unsigned, and all database blocks below are skipped.
        If Acc Then
            preco2 = Base
            preco = Altura
        Else
            ' `Base` and `Altura` are ByRef, so the caller also receives the absolute values.
            Base = Math.Abs(Base)
            Altura = Math.Abs(Altura)


            Try
                'Retira o warning do MDF
                If Trim(Ch) <> Nothing Then
                    Ch = Trim(Ch).Replace(Chr(10), "")
                End If
                If Trim(Rex) <> Nothing Then
                    Rex = Trim(Rex).Replace(Chr(10), "")
                    reattacho = True
                End If
                If Trim(Rin) <> Nothing Then
                    Rin = Trim(Rin).Replace(Chr(10), "")
                    reintacho = True
                End If
                If Trim(B1) <> Nothing Then B1 = Trim(B1).Replace(Chr(10), "")
                If Trim(B2) <> Nothing Then B2 = Trim(B2).Replace(Chr(10), "")
                If Trim(B3) <> Nothing Then B3 = Trim(B3).Replace(Chr(10), "")
                If Trim(B4) <> Nothing Then B4 = Trim(B4).Replace(Chr(10), "")
            Catch ex As Exception
                ' A failure here only shows a message. Pricing continues with the codes as they
                ' were.
                MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            End Try

            ' The connection is shared. It is closed before each open because calling Open on an
            ' already open SqlConnection throws. Closing a connection that is already closed does
            ' nothing.
            conexão.Close()
            conexão.Open()


            'Pega o Preço da Fita Inferior
            If (Trim(B3) <> Nothing) And revb = 0 Then

                Try
                    ' The parameter is lowercased with LCase and compared with the lowercased,
                    ' trimmed database code, so codes match regardless of case.
                    cmd5 = "select * from Fitas where @Codigo = LOWER(RTRIM(LTRIM(Codigo))) "
                    Dim comand5 As SqlCommand
                    comand5 = conexão.CreateCommand
                    comand5.CommandText = cmd5
                    comand5.Parameters.AddWithValue("@Codigo", LCase(Trim(B3)))

                    reader5 = comand5.ExecuteReader
                    If reader5.Read Then
                        'Adicionando no Bd Fita
                        b3b = Trim(reader5(1))
                        ' Column 3 of the band row, divided by 10 when `tipoexp` is "cm". The
                        ' sheet block later subtracts it from `Base`.
                        preco3 = reader5(3) / If(tipoexp = "cm", 10, 1)

                        qtsb3 = reader5(4)
                        valor3 = reader5(5) / 1000

                        Dim vldFita As Single = 0
                        ' Cost is column 4 times (length in metres plus column 5 / 1000). Example
                        ' with `tipoexp` "cm": height 70 gives 0.70; column 5 = 50 adds 0.05; with
                        ' column 4 = 2 the cost is 2 × 0.75 = 1.5.
                        vldFita = qtsb3 * ((alturaFitas / If(tipoexp = "cm", 100, 1000)) + valor3)
                        ltpValorFita += vldFita

                        'Adicionando no Bd Resumo
                        If GetItem(frmRel.DtvResumo, 0, Trim(B3)) = False Then
                            ' A summary row is created with zeros only when GetItem finds no row
                            ' keyed by this code in column 0. The sixth value, 3, tags band rows,
                            ' as 0, 1 and 4 tag sheets, coverings and hardware below.
                            frmRel.DtvResumo.Rows.Add(Trim(B3), b3b, 0.0, 0.0, 0.0, 3, 0.0)
                        End If
                        If GetItemModulo(frmRel.DtvModulos, 0, Trim(B3), Modulo) = False Then
                            AddItemModulo(Modulo, Trim(B3), b3b, 0.0, , , "", 0.0, 3)
                        End If

                        ' Band detail rows are keyed by band code together with `handle`, so the
                        ' same band on another piece gets its own row.
                        If GetItemMat(frmRel.DtvFitas, Trim(B3), handle) = False Then
                            frmRel.DtvFitas.Rows.Add(Trim(B3), b3b, Modulo, Ppeca, 0.0, 0.0, handle)
                        End If


                        ' The same length expression feeds summary columns 2 and 6, module column
                        ' 3 and band column 4. Quantity factor and cost go to summary columns 3
                        ' and 4, module columns 4 and 7, and band column 5.
                        SetItem(frmRel.DtvResumo, alturaFitas / If(tipoexp = "cm", 100, 1000) + valor3, 2, Trim(B3))
                        SetItem(frmRel.DtvResumo, qtsb3, 3, Trim(B3))
                        SetItem(frmRel.DtvResumo, vldFita, 4, Trim(B3))

                        SetItem(frmRel.DtvResumo, alturaFitas / If(tipoexp = "cm", 100, 1000) + valor3, 6, Trim(B3))
                        SetItemModulo(frmRel.DtvModulos, b3b, 2, Trim(B3), Modulo)
                        SetItemModulo(frmRel.DtvModulos, alturaFitas / If(tipoexp = "cm", 100, 1000) + valor3, 3, Trim(B3), Modulo)
                        SetItemModulo(frmRel.DtvModulos, qtsb3, 4, Trim(B3), Modulo)
                        SetItemModulo(frmRel.DtvModulos, vldFita, 7, Trim(B3), Modulo)
                        SetItemMat(frmRel.DtvFitas, b3b, 1, handle, Trim(B3))
                        SetItemMat(frmRel.DtvFitas, alturaFitas / If(tipoexp = "cm", 100, 1000) + valor3, 4, handle, Trim(B3))
                        SetItemMat(frmRel.DtvFitas, vldFita, 5, handle, Trim(B3))


                    End If
                    reader5.Close()
                    conexão.Close()
                Catch ex As Exception
                    ' Only an exception reaches here. A band code with no matching row just skips
                    ' the If block. Exit Sub leaves the remaining materials and the module total
                    ' unpriced.
                    MsgBox(ex.Message & ": " & vbNewLine & "O material 'Fita'= " & B3 & " utilizado na tabela atual não está cadastrado!" & _
                           vbNewLine & vbNewLine & "DICA: Cadastre uma Fita com o código --> " & B3.ToString)
                    Exit Sub
                End Try

            End If

            conexão.Close()
            conexão.Open()
            'Pega o Preço da Fita Superior

            If (Trim(B1) <> Nothing) And revb = 0 Then

                ' The top band (B1) runs along the base, so its length comes from `baseFitas`.
                Try
                    cmd3 = "select * from Fitas where @Codigo = LOWER(RTRIM(LTRIM(Codigo))) "
                    Dim comand3 As SqlCommand
                    comand3 = conexão.CreateCommand
                    comand3.CommandText = cmd3
                    comand3.Parameters.AddWithValue("@Codigo", LCase(Trim(B1)))
                    reader3 = comand3.ExecuteReader
                    If reader3.Read Then


                        'Adicionando no Bd Fita
                        b1b = Trim(reader3(1))
                        ' Column 3 of the top band is later subtracted from `Altura` when the
                        ' sheet size is computed.
                        preco1b1 = reader3(3) / If(tipoexp = "cm", 10, 1)

                        qtsb1bv = reader3(4)
                        valor1 = reader3(5) / 1000

                        Dim vldFita As Single = 0
                        ' Same formula as the bottom band, using the base. Example in mm: base 600
                        ' gives 0.6; column 5 = 20 adds 0.02; column 4 = 1 gives 0.62.
                        vldFita = qtsb1bv * ((baseFitas / If(tipoexp = "cm", 100, 1000)) + valor1)
                        ltpValorFita += vldFita

                        'Adicionando no Bd Resumo
                        If GetItem(frmRel.DtvResumo, 0, Trim(B1)) = False Then
                            frmRel.DtvResumo.Rows.Add(Trim(B1), b1b, 0.0, 0.0, 0.0, 3, 0.0)
                        End If
                        If GetItemModulo(frmRel.DtvModulos, 0, Trim(B1), Modulo) = False Then
                            AddItemModulo(Modulo, Trim(B1), b1b, 0.0, , , "", 0.0, 3)
                        End If

                        If GetItemMat(frmRel.DtvFitas, Trim(B1), handle) = False Then
                            frmRel.DtvFitas.Rows.Add(Trim(B1), b1b, Modulo, Ppeca, 0.0, 0.0, handle)
                        End If

                        SetItem(frmRel.DtvResumo, baseFitas / If(tipoexp = "cm", 100, 1000) + valor1, 2, Trim(B1))
                        SetItem(frmRel.DtvResumo, qtsb1bv, 3, Trim(B1))
                        SetItem(frmRel.DtvResumo, vldFita, 4, Trim(B1))

                        SetItem(frmRel.DtvResumo, baseFitas / If(tipoexp = "cm", 100, 1000) + valor1, 6, Trim(B1))
                        SetItemModulo(frmRel.DtvModulos, b1b, 2, Trim(B1), Modulo)
                        SetItemModulo(frmRel.DtvModulos, baseFitas / If(tipoexp = "cm", 100, 1000) + valor1, 3, Trim(B1), Modulo)
                        SetItemModulo(frmRel.DtvModulos, qtsb1bv, 4, Trim(B1), Modulo)
                        SetItemModulo(frmRel.DtvModulos, vldFita, 7, Trim(B1), Modulo)
                        SetItemMat(frmRel.DtvFitas, b1b, 1, handle, Trim(B1))
                        SetItemMat(frmRel.DtvFitas, baseFitas / If(tipoexp = "cm", 100, 1000) + valor1, 4, handle, Trim(B1))
                        SetItemMat(frmRel.DtvFitas, vldFita, 5, handle, Trim(B1))

                    End If
                    reader3.Close()
                    conexão.Close()
                Catch ex As Exception
                    MsgBox(ex.Message & ": " & vbNewLine & "O material 'Fita'= " & B1.ToString & " utilizado na tabela atual não está cadastrado!" & _
                           vbNewLine & vbNewLine & "DICA: Cadastre uma Fita com o código --> " & B1.ToString)
                    Exit Sub
                End Try

            End If

            conexão.Close()
            conexão.Open()

            'Pega o Preço da Fita Direita

            If (Trim(B4) <> Nothing) And revb = 0 Then

                ' The right band (B4) is measured along the height, like B3.
                Try
                    cmd4 = "select * from Fitas where @Codigo = LOWER(RTRIM(LTRIM(Codigo))) "
                    Dim comand4 As SqlCommand
                    comand4 = conexão.CreateCommand
                    comand4.CommandText = cmd4
                    comand4.Parameters.AddWithValue("@Codigo", LCase(Trim(B4)))

                    reader4 = comand4.ExecuteReader
                    If reader4.Read Then
                        'Adicionando no Bd Fita
                        b4b = Trim(reader4(1))
                        ' Subtracted from `Base` together with the bottom band's value when the
                        ' sheet is sized.
                        preco2b1 = reader4(3) / If(tipoexp = "cm", 10, 1)

                        qtsb4bv = reader4(4)
                        valor4 = reader4(5) / 1000

                        Dim vldFita As Single = 0
                        ' The band cost is accumulated into the shared band total before the
                        ' report rows are written.
                        vldFita = qtsb4bv * ((alturaFitas / If(tipoexp = "cm", 100, 1000)) + valor4)
                        ltpValorFita += vldFita

                        'Adicionando no Bd Resumo
                        If GetItem(frmRel.DtvResumo, 0, Trim(B4)) = False Then
                            frmRel.DtvResumo.Rows.Add(Trim(B4), b4b, 0.0, 0.0, 0.0, 3, 0.0)
                        End If
                        If GetItemModulo(frmRel.DtvModulos, 0, Trim(B4), Modulo) = False Then
                            AddItemModulo(Modulo, Trim(B4), b4b, 0.0, , , , 0.0, 3)
                        End If
                        If GetItemMat(frmRel.DtvFitas, Trim(B4), handle) = False Then
                            frmRel.DtvFitas.Rows.Add(Trim(B4), b4b, Modulo, Ppeca, 0.0, 0.0, handle)
                        End If


                        SetItem(frmRel.DtvResumo, alturaFitas / If(tipoexp = "cm", 100, 1000) + valor4, 2, Trim(B4))
                        SetItem(frmRel.DtvResumo, qtsb4bv, 3, Trim(B4))
                        SetItem(frmRel.DtvResumo, vldFita, 4, Trim(B4))

                        SetItem(frmRel.DtvResumo, alturaFitas / If(tipoexp = "cm", 100, 1000) + valor4, 6, Trim(B4))
                        SetItemModulo(frmRel.DtvModulos, b4b, 2, Trim(B4), Modulo)
                        SetItemModulo(frmRel.DtvModulos, alturaFitas / If(tipoexp = "cm", 100, 1000) + valor4, 3, Trim(B4), Modulo)
                        SetItemModulo(frmRel.DtvModulos, qtsb4bv, 4, Trim(B4), Modulo)
                        SetItemModulo(frmRel.DtvModulos, vldFita, 7, Trim(B4), Modulo)
                        SetItemMat(frmRel.DtvFitas, b4b, 1, handle, Trim(B4))
                        SetItemMat(frmRel.DtvFitas, alturaFitas / If(tipoexp = "cm", 100, 1000) + valor4, 4, handle, Trim(B4))
                        SetItemMat(frmRel.DtvFitas, vldFita, 5, handle, Trim(B4))

                    End If
                    reader4.Close()
                    conexão.Close()
                Catch ex As Exception
                    MsgBox(ex.Message & ": " & vbNewLine & "O material 'Fita'= " & B4.ToString & " utilizado na tabela atual não está cadastrado!" & _
                           vbNewLine & vbNewLine & "DICA: Cadastre uma Fita com o código --> " & B4.ToString)
                    Exit Sub
                End Try

            End If
            'Pega o Preço da Fita Esquerda
            conexão.Close()
            conexão.Open()
            If (Trim(B2) <> Nothing) And revb = 0 Then

                ' The left band (B2) is measured along the base, like B1.
                Try
                    cmd2 = "select * from Fitas where @Codigo = LOWER(RTRIM(LTRIM(Codigo))) "
                    Dim comand2 As SqlCommand
                    comand2 = conexão.CreateCommand
                    comand2.CommandText = cmd2
                    comand2.Parameters.AddWithValue("@Codigo", LCase(Trim(B2)))
                    reader2 = comand2.ExecuteReader

                    If reader2.Read Then

                        'Adicionando no Bd Fita
                        b2b = Trim(reader2(1))
                        ' Subtracted from `Altura` together with the top band's value.
                        preco2bv = reader2(3) / If(tipoexp = "cm", 10, 1)

                        qtsb2bv = reader2(4)
                        valor2 = reader2(5) / 1000

                        Dim vldFita As Single = 0
                        vldFita = qtsb2bv * ((baseFitas / If(tipoexp = "cm", 100, 1000)) + valor2)
                        ltpValorFita += vldFita

                        'Adicionando no Bd Resumo
                        If GetItem(frmRel.DtvResumo, 0, Trim(B2)) = False Then
                            frmRel.DtvResumo.Rows.Add(Trim(B2), b2b, 0.0, 0.0, 0.0, 3, 0.0)
                        End If
                        If GetItemModulo(frmRel.DtvModulos, 0, Trim(B2), Modulo) = False Then
                            AddItemModulo(Modulo, Trim(B2), b2b, 0.0, , , "", 0.0, 3)
                        End If
                        If GetItemMat(frmRel.DtvFitas, Trim(B2), handle) = False Then
                            frmRel.DtvFitas.Rows.Add(Trim(B2), b2b, Modulo, Ppeca, 0.0, 0.0, handle)
                        End If


                        SetItem(frmRel.DtvResumo, baseFitas / If(tipoexp = "cm", 100, 1000) + valor2, 2, Trim(B2))
                        SetItem(frmRel.DtvResumo, qtsb2bv, 3, Trim(B2))
                        SetItem(frmRel.DtvResumo, vldFita, 4, Trim(B2))

                        SetItem(frmRel.DtvResumo, baseFitas / If(tipoexp = "cm", 100, 1000) + valor2, 6, Trim(B2))
                        SetItemModulo(frmRel.DtvModulos, b2b, 2, Trim(B2), Modulo)
                        SetItemModulo(frmRel.DtvModulos, baseFitas / If(tipoexp = "cm", 100, 1000) + valor2, 3, Trim(B2), Modulo)
                        SetItemModulo(frmRel.DtvModulos, qtsb2bv, 4, Trim(B2), Modulo)
                        SetItemModulo(frmRel.DtvModulos, vldFita, 7, Trim(B2), Modulo)
                        SetItemMat(frmRel.DtvFitas, b2b, 1, handle, Trim(B2))
                        SetItemMat(frmRel.DtvFitas, baseFitas / If(tipoexp = "cm", 100, 1000) + valor2, 4, handle, Trim(B2))
                        SetItemMat(frmRel.DtvFitas, vldFita, 5, handle, Trim(B2))

                    End If

                    reader2.Close()
                    conexão.Close()
                Catch ex As Exception
                    MsgBox(ex.Message & ": " & vbNewLine & "O material 'Fita'= " & B2.ToString & " utilizado na tabela atual não está cadastrado!" & _
                           vbNewLine & vbNewLine & "DICA: Cadastre uma Fita com o código --> " & B2.ToString)
                    Exit Sub
                End Try
            End If
            pedprevo = Ppeca
            pedprevdim = Modulo
            'Pega o Preço da Chapa
            If Trim(Ch) <> Nothing Then
                conexão.Close()
                conexão.Open()
                Try

                    ' `p` is set to 1 above, so the band values are subtracted from the piece
                    ' size. Example: `Base` 60 cm with 0.1 read for both B3 and B4 gives 59.8.
                    ' Bands not priced leave their values at 0, so nothing is subtracted. These
                    ' reduced sizes are also used by both covering blocks that follow.
                    If p = 1 Then
                        baseFitas = Base - preco3 - preco2b1
                        alturaFitas = Altura - preco2bv - preco1b1
                    Else
                        baseFitas = Base
                        alturaFitas = Altura
                    End If
                    ' Unlike the band query, neither side is lowercased here. Matching depends
                    ' only on trimming and the database comparison rules.
                    cmd = "select * from Chapas where @Codigo = Rtrim(Ltrim(Codigo))"

                    Dim comand As New SqlCommand(cmd, conexão)
                    comand.Parameters.AddWithValue("@Codigo", Trim(Ch))
                    reader = comand.ExecuteReader
                    If reader.Read Then
                        'Adicionando no Bd Chapa
                        preco1 = reader(5)
                        ' Sheet width and height are read in millimetres and converted to metres.
                        larguraChap = reader(2) / 1000
                        alturaChap = reader(3) / 1000
                        ' Column 6 is divided by 100 and used below as a fractional surcharge on
                        ' the sheet quantity.
                        dimensao5 = reader(6) / 100
                        descricao = Trim(reader(1))

                        vldchapatt = 0
                        quantc = 0
                        ' Piece area in m² over sheet area gives the fraction of a sheet used.
                        ' Example in cm: a 60 × 40 piece gives 0.24 m². A 2750 × 1830 mm sheet
                        ' gives 5.0325 m². quantc is about 0.04769.
                        areatot = Math.Round((alturaFitas / If(tipoexp = "cm", 100, 1000)) * (baseFitas / If(tipoexp = "cm", 100, 1000)), 5)
                        areamdf = Math.Round(larguraChap * alturaChap, 5)
                        distanciameio = 0
                        chaplastrada = 0
                        chaplastrada = If(Not IsDBNull(reader(7)), If(reader(7) = "1", 1, 0), 0)
                        quantc = Math.Round(areatot / areamdf, 5)
                        ' Adds column 6 / 100 of the quantity. Example: column 6 = 10 raises
                        ' 0.04769 to about 0.05246, which is then multiplied by the price in
                        ' column 5. A value of zero or less adds nothing.
                        distanciameio = quantc * If(dimensao5 > 0, Math.Round(dimensao5, 2), 0)
                        quantc += distanciameio
                        vldchapatt = preco1 * quantc

                        ltpValorChapa += vldchapatt


                        If GetItem(frmRel.DtvResumo, 0, Trim(Ch)) = False Then
                            frmRel.DtvResumo.Rows.Add(Trim(Ch), descricao, 0.0, 0.0, 0.0, 0, 0.0)
                        End If

                        ' The reader and connection are closed before the report helpers run,
                        ' which lets the next block reopen the connection.
                        reader.Close()
                        conexão.Close()

                        'Adicionando dados no ListBox Completo
                        SetItem(frmRel.DtvResumo, quantc, 2, Trim(Ch))
                        SetItem(frmRel.DtvResumo, preco1, 3, Trim(Ch))
                        SetItem(frmRel.DtvResumo, vldchapatt, 4, Trim(Ch))

                        SetItem(frmRel.DtvResumo, quantc, 6, Trim(Ch))
                        ' Unlike bands, a module line and a `DtvChapas` row are added on every
                        ' call, without a duplicate check. The line carries the reduced dimensions
                        ' and the four band codes joined with ";".
                        AddItemModulo(Modulo, Trim(Ch), descricao, 1, "( " & baseFitas & " x " & alturaFitas & " )", Ppeca, B1 & ";" & B2 & ";" & B3 & ";" & B4, vldchapatt, 0)
                        frmRel.DtvChapas.Rows.Add(Trim(Ch), descricao, Modulo, Ppeca, 1, baseFitas, alturaFitas, vldchapatt)

                    End If

                Catch ex As Exception
                    MsgBox(ex.Message & ": " & vbNewLine & "O material 'Chapa'= " & Ch.ToString & " utilizado na tabela atual não está cadastrado!" & _
                           vbNewLine & vbNewLine & "DICA: Cadastre uma Chapa com o código --> " & Ch.ToString)
                    Exit Sub
                End Try
            End If

            'Pega o Preço do Re Face Externa
            conexão.Close()
            conexão.Open()
            ' The outer covering uses `baseFitas` and `alturaFitas`. These are the reduced sheet
            ' size when `Ch` was priced, and the absolute piece size otherwise.
            If Trim(Rex) <> Nothing Then
                Try
                    cmd1 = "select * from Revestimento where @Codigo = Rtrim(Ltrim(Codigo))"
                    Dim comad1 As New SqlCommand(cmd1, conexão)
                    comad1.Parameters.AddWithValue("@Codigo", Trim(Rex))
                    reader1 = comad1.ExecuteReader
                    If reader1.Read Then


                        'Adicionando no Bd Revestimento
                        preco1re = reader1(4)
                        ' Column 5 (divided by 10 for cm) is an allowance added to each side of
                        ' the covered area.
                        Valor3B = reader1(5) / If(tipoexp = "cm", 10, 1)
                        areamdf2 = reader1(2) / 1000
                        areamelamex = reader1(3) / 1000
                        valdesb = 0
                        quantrt = 0
                        descricao4re = Trim(reader1(1))


                        ' Example in mm: a 598 × 398 face with an allowance of 2 gives 0.6 × 0.4 =
                        ' 0.24 m². Divided by a 2.75 × 1.83 m covering sheet and multiplied by the
                        ' price in column 4, this gives the face cost.
                        vltotrev = Math.Round(((alturaFitas + Valor3B) / If(tipoexp = "cm", 100, 1000)) * ((baseFitas + Valor3B) / If(tipoexp = "cm", 100, 1000)), 5)
                        areatot2 = Math.Round(areamdf2 * areamelamex, 5)
                        quantrt = vltotrev * (1 / areatot2)
                        valdesb = preco1re * quantrt
                        ltpValorRevest += valdesb

                        reader1.Close()
                        conexão.Close()

                        reattacho = True
                        'Adicionando dados no ListBox Completo

                        If GetItem(frmRel.DtvResumo, 0, Trim(Rex)) = False Then
                            frmRel.DtvResumo.Rows.Add(Trim(Rex), descricao4re, 0.0, 0.0, 0.0, 1, 0.0)
                        End If
                        If GetItemModulo(frmRel.DtvModulos, 0, Trim(Rex), Modulo) = False Then
                            AddItemModulo(Modulo, Trim(Rex), descricao4re, 0.0, , , "", 0.0, 1)
                        End If

                        SetItem(frmRel.DtvResumo, quantrt, 2, Trim(Rex))
                        SetItem(frmRel.DtvResumo, preco1re, 3, Trim(Rex))
                        ' Column 4 receives `ltpValorRevest`, this call's running covering total.
                        ' At this point it equals the outer face cost alone.
                        SetItem(frmRel.DtvResumo, ltpValorRevest, 4, Trim(Rex))

                        SetItem(frmRel.DtvResumo, quantrt, 6, Trim(Rex))
                        SetItemModulo(frmRel.DtvModulos, descricao4re, 2, Trim(Rex), Modulo)
                        SetItemModulo(frmRel.DtvModulos, quantrt, 3, Trim(Rex), Modulo)
                        SetItemModulo(frmRel.DtvModulos, ltpValorRevest, 7, Trim(Rex), Modulo)
                        frmRel.DtvRevestimentos.Rows.Add(Trim(Rex), descricao4re, Modulo, Ppeca & " Face ext", 1, baseFitas + Valor3B, alturaFitas + Valor3B, valdesb)

                        ' `reattacho` is always true at this point, so the edge covering runs
                        ' whenever `revb` is 1. The loop runs three times, but iteration 2 matches
                        ' no Case and does nothing.
                        If reattacho And revb = 1 Then
                            For it As Integer = 0 To 2
                                Select Case it
                                    Case 0
                                        valdesb = 0
                                        quantrt = 0
                                        ' Two opposite edges, each thickness plus allowance by
                                        ' base plus allowance. The divisor is 10 for cm and 1000
                                        ' otherwise. The sheet area below is multiplied by 1000 to
                                        ' match this scale.
                                        vltotrev = (Esp + Valor3B) * (baseFitas + Valor3B) * 2 / If(tipoexp = "cm", 10, 1000)
                                        areatot2 = areamdf2 * areamelamex * 1000
                                        quantrt = vltotrev * (1 / areatot2)
                                        valdesb = preco1re * quantrt
                                        ltpValorRevest += valdesb
                                        SetItem(frmRel.DtvResumo, descricao4re, 1, Trim(Rex))
                                        SetItem(frmRel.DtvResumo, quantrt, 2, Trim(Rex))
                                        SetItem(frmRel.DtvResumo, preco1re, 3, Trim(Rex))
                                        ' The summary and module totals are rewritten with the
                                        ' growing running total, so after case 1 they include the
                                        ' face and all four edges.
                                        SetItem(frmRel.DtvResumo, ltpValorRevest, 4, Trim(Rex))
                                        SetItem(frmRel.DtvResumo, quantrt, 6, Trim(Rex))
                                        SetItemModulo(frmRel.DtvModulos, descricao4re, 2, Trim(Rex), Modulo)
                                        SetItemModulo(frmRel.DtvModulos, quantrt, 3, Trim(Rex), Modulo)
                                        SetItemModulo(frmRel.DtvModulos, ltpValorRevest, 7, Trim(Rex), Modulo)
                                        frmRel.DtvRevestimentos.Rows.Add(Trim(Rex), descricao4re, Modulo, Ppeca & " - Borda sup e inf", 2, baseFitas + Valor3B, Esp + Valor3B, valdesb)
                                    Case 1
                                        valdesb = 0
                                        quantrt = 0
                                        ' Case 1 prices the left and right edges the same way,
                                        ' using the height instead of the base.
                                        vltotrev = (alturaFitas + Valor3B) * (Esp + Valor3B) * 2 / If(tipoexp = "cm", 10, 1000)
                                        areatot2 = areamdf2 * areamelamex * 1000
                                        quantrt = vltotrev * (1 / areatot2)
                                        valdesb = preco1re * quantrt
                                        ltpValorRevest += valdesb
                                        SetItem(frmRel.DtvResumo, descricao4re, 1, Trim(Rex))
                                        SetItem(frmRel.DtvResumo, quantrt, 2, Trim(Rex))
                                        SetItem(frmRel.DtvResumo, preco1re, 3, Trim(Rex))
                                        SetItem(frmRel.DtvResumo, ltpValorRevest, 4, Trim(Rex))
                                        SetItem(frmRel.DtvResumo, quantrt, 6, Trim(Rex))
                                        SetItemModulo(frmRel.DtvModulos, descricao4re, 2, Trim(Rex), Modulo)
                                        SetItemModulo(frmRel.DtvModulos, quantrt, 3, Trim(Rex), Modulo)
                                        SetItemModulo(frmRel.DtvModulos, ltpValorRevest, 7, Trim(Rex), Modulo)
                                        frmRel.DtvRevestimentos.Rows.Add(Trim(Rex), descricao4re, Modulo, Ppeca & " - Borda esq e dir", 2, Esp + Valor3B, alturaFitas + Valor3B, valdesb)
                                End Select
                            Next
                        End If
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message & ": " & vbNewLine & "O material 'Revestimento'= " & Rex.ToString & " utilizado na tabela atual não está cadastrado!" & _
                           vbNewLine & vbNewLine & "DICA: Cadastre um Revestimento com o código --> " & Rex.ToString)
                    Exit Sub
                End Try
            End If
            'Pega o Valor do Revestimento Interno
            conexão.Close()
            conexão.Open()
            ' The inner face is priced like the outer one, with its own allowance from column 5.
            ' It runs regardless of `revb`, and its cost is added after the outer face and edges.
            If Trim(Rin) <> Nothing Then
                Try
                    cmd7 = "select * from Revestimento where @Codigo = RTRIM(LTRIM(Codigo))"
                    Dim comad7 As New SqlCommand(cmd7, conexão)
                    comad7.Parameters.AddWithValue("@Codigo", Trim(Rin))
                    reader7 = comad7.ExecuteReader
                    If reader7.Read Then


                        'Adicionando dados no Bd
                        preco2re = reader7(4)
                        Valor2B = reader7(2) / 1000
                        areamelamex2 = reader7(3) / 1000
                        Valor4B = reader7(5) / If(tipoexp = "cm", 10, 1)
                        valdesb2 = 0
                        quantrt2 = 0
                        descricao3re = Trim(reader7(1))


                        vltotrev2 = Math.Round(((alturaFitas + Valor4B) / If(tipoexp = "cm", 100, 1000)) * ((baseFitas + Valor4B) / If(tipoexp = "cm", 100, 1000)), 5)
                        areatot3 = Math.Round(Valor2B * areamelamex2, 5)
                        quantrt2 = vltotrev2 * (1 / areatot3)
                        valdesb2 = preco2re * quantrt2
                        ltpValorRevest += valdesb2

                        reader7.Close()
                        conexão.Close()
                        reintacho = True
                        'Adicionando dados no ListBox Completo
                        If GetItem(frmRel.DtvResumo, 0, Trim(Rin)) = False Then
                            frmRel.DtvResumo.Rows.Add(Trim(Rin), descricao3re, 0.0, 0.0, 0.0, 1, 0.0)
                        End If
                        If GetItemModulo(frmRel.DtvModulos, 0, Trim(Rin), Modulo) = False Then
                            AddItemModulo(Modulo, Trim(Rin), descricao3re, 0.0, , , "", 0.0, 1)
                        End If

                        SetItem(frmRel.DtvResumo, quantrt2, 2, Trim(Rin))
                        SetItem(frmRel.DtvResumo, preco2re, 3, Trim(Rin))
                        ' Here column 4 receives only this covering's cost, not the running total.
                        SetItem(frmRel.DtvResumo, valdesb2, 4, Trim(Rin))

                        SetItem(frmRel.DtvResumo, quantrt2, 6, Trim(Rin))
                        SetItemModulo(frmRel.DtvModulos, descricao3re, 2, Trim(Rin), Modulo)
                        SetItemModulo(frmRel.DtvModulos, quantrt2, 3, Trim(Rin), Modulo)
                        SetItemModulo(frmRel.DtvModulos, valdesb2, 7, Trim(Rin), Modulo)
                        frmRel.DtvRevestimentos.Rows.Add(Trim(Rin), descricao3re, Modulo, Ppeca & " Face int", 1, baseFitas + Valor4B, alturaFitas + Valor4B, valdesb2)

                    End If
                Catch ex As Exception
                    MsgBox(ex.Message & ": " & vbNewLine & "O material 'Revestimento'= " & Rin.ToString & " utilizado na tabela atual não está cadastrado!" & _
                           vbNewLine & vbNewLine & "DICA: Cadastre um Revestimento com o código --> " & Rin.ToString)
                    Exit Sub
                End Try
            End If

            'Pega o Valor das Ferragens e Outros
            vltotfor = 0
            ' `Ferragens` holds items separated by "|". Each item has fields separated by ";":
            ' field 0 is the code, field 1 the description and field 3 the quantity. Field 2 is
            ' not read.
            If Trim(Ferragens) <> Nothing Then
                Dim pedf() As String = Ferragens.Split("|")
                Dim campos() As String

                For Each itemf As String In pedf
                    'Se separa produto de valor
                    campos = itemf.Split(";")

                    ' Blank codes are skipped, such as the empty item left after a trailing "|".
                    If LCase(LTrim(RTrim(campos(0).ToString))) <> "" Then
                        Try
                            conexão.Close()
                            conexão.Open()
                            cmd6 = "select * from outros where @Codigo = RTRIM(LTRIM(Codigo))"
                            Dim comand6 As New SqlCommand(cmd6, conexão)
                            comand6.Parameters.AddWithValue("@Codigo", LTrim(RTrim(campos(0).ToString)))
                            reader6 = comand6.ExecuteReader
                            'Adiciona no Bd

                            If reader6.Read Then
                                ' Report rows are created only when the found row has a non-blank
                                ' first column. The Set calls below run whenever a row was found.
                                If Trim(reader6(0)) <> Nothing Then
                                    If GetItem(frmRel.DtvResumo, 0, LTrim(RTrim(campos(0).ToString))) = False Then

                                        frmRel.DtvResumo.Rows.Add(LTrim(RTrim(campos(0).ToString)), Nothing, 0.0, 0.0, 0.0, 4)
                                    End If
                                    If GetItemModulo(frmRel.DtvModulos, 0, LTrim(RTrim(campos(0).ToString)), Modulo) = False Then
                                        AddItemModulo(Modulo, LTrim(RTrim(campos(0).ToString)), Nothing, 0.0, , , Nothing, 0.0, 4)
                                    End If
                                    If GetItemMat(frmRel.DtvAcessorios, LTrim(RTrim(campos(0))), handle) = False Then
                                        frmRel.DtvAcessorios.Rows.Add(LTrim(RTrim(campos(0))), LTrim(RTrim(campos(1))), Modulo, Ppeca, 0.0, 0.0, handle)
                                    End If
                                End If

                                preco = reader6(2)

                                ' The dot is replaced by a comma before CSng, so the quantity
                                ' parses under a comma-decimal culture. Example: "2.5" becomes
                                ' 2.5; with a price of 4 the item costs 10.
                                vltotfor = preco * CSng(campos(3).Replace(".", ","))
                                ' `vltotfor` holds only the current item. `vltotFerr` adds up all
                                ' items and feeds the hardware markup at the end.
                                vltotFerr += preco * CSng(campos(3).Replace(".", ","))
                                reader6.Close()
                                conexão.Close()

                                SetItem(frmRel.DtvResumo, campos(1), 1, LTrim(RTrim(campos(0).ToString)))
                                SetItem(frmRel.DtvResumo, campos(3), 2, LTrim(RTrim(campos(0).ToString)))
                                SetItem(frmRel.DtvResumo, preco, 3, LTrim(RTrim(campos(0).ToString)), , True)
                                SetItem(frmRel.DtvResumo, vltotfor, 4, LTrim(RTrim(campos(0).ToString)))
                                SetItem(frmRel.DtvResumo, campos(3), 6, LTrim(RTrim(campos(0).ToString)))
                                SetItemModulo(frmRel.DtvModulos, LTrim(RTrim(campos(1).ToString)), 2, LTrim(RTrim(campos(0).ToString)), Modulo)
                                SetItemModulo(frmRel.DtvModulos, campos(3), 3, LTrim(RTrim(campos(0).ToString)), Modulo)
                                SetItemModulo(frmRel.DtvModulos, preco, 4, LTrim(RTrim(campos(0).ToString)), Modulo, True)
                                SetItemModulo(frmRel.DtvModulos, vltotfor, 7, LTrim(RTrim(campos(0).ToString)), Modulo)
                                SetItemMat(frmRel.DtvAcessorios, campos(3), 4, handle, LTrim(RTrim(campos(0))))
                                SetItemMat(frmRel.DtvAcessorios, preco * CDbl(campos(3).Replace(".", ",")), 5, handle, LTrim(RTrim(campos(0))))

                            End If
                        Catch ex As Exception
                            ' A failure on one item stops the whole method, so later items and the
                            ' module total are not processed.
                            MsgBox(ex.Message & ": " & vbNewLine & "O material 'Acessorio'= " & LTrim(RTrim(campos(0).ToString)) & " utilizado na tabela atual não está cadastrado!" & _
                                   vbNewLine & vbNewLine & "DICA: Cadastre um Revestimento com o código --> " & LTrim(RTrim(campos(0).ToString)))
                            Exit Sub
                        End Try
                    End If
                Next

            End If

        End If

        ' Example: `Base` 3 and `Altura` 12.5 make `preco2` 3 and `preco` 12.5. The accessory
        ' costs 37.5, which is added to `vltotFerr`.
        If Acc Then
            Try
                If GetItem(frmRel.DtvResumo, 0, Ppeca) = False Then
                    frmRel.DtvResumo.Rows.Add(Ppeca, Nothing, 0.0, 0.0, 0.0, 4)
                End If
                If GetItemModulo(frmRel.DtvModulos, 0, Ppeca, Modulo) = False Then
                    AddItemModulo(Modulo, Ppeca, Nothing, 0.0, , , Nothing, 0.0, 4)
                End If
                If GetItemMat(frmRel.DtvAcessorios, Ppeca, handle) = False Then
                    ' The accessory's own code `Ppeca` keys the rows. `Ferragens` serves as the
                    ' description, and "Acessorio" takes the place of the piece name.
                    frmRel.DtvAcessorios.Rows.Add(Ppeca, Ferragens, Modulo, "Acessorio", 0.0, 0.0, handle)
                End If

                SetItem(frmRel.DtvResumo, Ferragens, 1, Ppeca)
                SetItem(frmRel.DtvResumo, preco2, 2, Ppeca)
                SetItem(frmRel.DtvResumo, preco, 3, Ppeca, , True)
                SetItem(frmRel.DtvResumo, preco * preco2, 4, Ppeca)
                SetItem(frmRel.DtvResumo, preco2, 6, Ppeca)

                SetItemModulo(frmRel.DtvModulos, Ferragens, 2, Ppeca, Modulo)
                SetItemModulo(frmRel.DtvModulos, preco2, 3, Ppeca, Modulo)
                SetItemModulo(frmRel.DtvModulos, preco, 4, Ppeca, Modulo, True)
                SetItemModulo(frmRel.DtvModulos, preco * preco2, 7, Ppeca, Modulo)

                SetItemMat(frmRel.DtvAcessorios, preco2, 4, handle, Ppeca)
                SetItemMat(frmRel.DtvAcessorios, preco * preco2, 5, handle, Ppeca)
                vltotFerr += preco * preco2

            Catch ex As Exception
                ' Unlike the lookup blocks, this failure does not exit, so the totals below are
                ' still computed.
                MsgBox("Houve um problema ao adicionar itens no relatório!" & ex.Message & vbNewLine & ex.StackTrace)
            End Try
        End If

        ' Each category gets its own markup, then the global `Markup` applies. Example: bands
        ' 1.5×2, sheet 10×1.5, covering 5×1.5 and hardware 20×1.3 give 3+15+7.5+26 = 51.5. With
        ' `Markup` 1.1 the result is 56.65.
        ltpValor = ((ltpValorFita * markborda) + (ltpValorChapa * markPlaca) + (ltpValorRevest * markRevest) + (vltotFerr * markAcc)) * Markup

        ' Modules are matched by `Codigo`, so every piece with the same `Modulo` adds to one
        ' entry.
        Dim mdl As Modulo = ListaModulos.Find(Function(m) m.Codigo = Modulo)

        If Not IsNothing(mdl) Then
            Dim index As Integer = ListaModulos.FindIndex(Function(m) m.Codigo = Modulo)
            ' The piece value is added to the module's unit value. The line total is recomputed
            ' from the stored quantity.
            ListaModulos(index).Valor = ListaModulos(index).Valor + ltpValor
            ListaModulos(index).ValorTotal = ListaModulos(index).Quantidade * ListaModulos(index).Valor
        Else
            ' A module seen for the first time starts with quantity 1, so its total equals this
            ' piece's value.
            Dim Novo As New Modulo
            With Novo
                .Codigo = Modulo
                .Descricao = DescriModulo
                .Quantidade = 1
                .Valor = ltpValor
                .ValorTotal = 1 * ltpValor
            End With
            ListaModulos.Add(Novo)
        End If
    End Sub

End Class
