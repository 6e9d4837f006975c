' Works out budget totals from the summary grid on frmRel and from AutoCAD drawing data, and looks
' up part and furniture data in SQL tables and a text file. VerificarQtdMats rounds up some
' quantities in the grid, writes them back, then calls CalcularTotal. CalcularTotal spreads price
' excesses over the modules in ListaModulos and adds percentage amounts to class-level running
' totals. GetExtents measures selected entities and fills StrExtents, and FindGroup reports the
' group an entity belongs to. The database helpers share the conexão connection and close it after
' each query, so callers should not expect it to stay open.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.IO

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Partial Public Class Carregando
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only rows whose column 5 is 0 and whose code in column 0 gets 1 from GetTipoCalc are
    ''' changed. For example, column 2 = 2.3 and column 3 = 4 give a new column 2 of 3 and a new
    ''' column 4 of 12.
    ''' </summary>
    Private Sub VerificarQtdMats()

        Dim ValorBase As Single
        Dim ValorNovo As Single
        Dim ValorDif As Single = 0
        Dim difQtd As Single = 0

        ValorBase = 0
        ValorNovo = 0

        For Each lin As DataGridViewRow In frmRel.DtvResumo.Rows

            If lin.Cells(5).Value = 0 Then
                If GetTipoCalc(Trim(lin.Cells(0).Value)) = 1 Then
                    ValorBase = lin.Cells(2).Value
                    ValorNovo = Math.Ceiling(lin.Cells(2).Value)
                    difQtd = lin.Cells(3).Value

                    ValorDif = ValorDif + difQtd * (ValorNovo - ValorBase)

                    ' SetItem gets the trimmed code from column 0 to find the row, plus the target
                    ' column: 2 for the rounded value, then 4 for the value times the quantity.
                    SetItem(frmRel.DtvResumo, ValorNovo, 2, Trim(lin.Cells(0).Value), 0, True)
                    SetItem(frmRel.DtvResumo, ValorNovo * difQtd, 4, Trim(lin.Cells(0).Value), 0, True)

                End If
            End If
        Next

        ' Totals are worked out again only after the rounding, so they use the updated grid
        ' values.
        CalcularTotal()

    End Sub

    ''' <summary>
    ''' Column 5 of each grid row picks the markup: markPlaca for 0 and 2, markRevest for 1, markAcc
    ''' for 4 and markborda for 3. Custo sums column 4 over every row, whatever its case.
    ''' </summary>
    Public Sub CalcularTotal()

        Dim Total As Single = 0
        Dim Faturamento As Single = 0
        Dim Custo As Single = 0
        Dim TotComissao As Single
        Dim TotMontagem As Single
        Dim TotRT As Single
        Dim TotImposto As Single
        Dim TotDesconto As Single
        Dim TotAdic As Single
        Dim ValorTot As Single
        Dim qtdf As Single


        ' Only these three outputs are reset here. Totalcomissao and the other Total* fields are
        ' added to below and never cleared in this method, so they grow with each call.
        ValorTotal = 0
        ValorFinal = 0
        CustoTotal = 0

        For coun = 0 To frmRel.DtvResumo.Rows.Count - 1

            Select Case CInt(frmRel.DtvResumo.Item(5, coun).Value)

                Case 0, 2
                    Total += frmRel.DtvResumo.Item(6, coun).Value * frmRel.DtvResumo.Item(3, coun).Value * markPlaca
                    ' When column 2 is above column 6, the excess times the quantity is split
                    ' evenly over ListaModulos. For example, 5 and 3 with quantity 2 give 4, so
                    ' with two modules each Valor rises by 2 and its ValorTotal is recomputed as
                    ' Quantidade times Valor.
                    If frmRel.DtvResumo.Item(2, coun).Value > frmRel.DtvResumo.Item(6, coun).Value Then
                        ValorTot = (frmRel.DtvResumo.Item(2, coun).Value - frmRel.DtvResumo.Item(6, coun).Value) * frmRel.DtvResumo.Item(3, coun).Value
                        Total += ValorTot
                        ' With an empty ListaModulos this Single division gives infinity, but the
                        ' loop below then runs zero times.
                        qtdf = ValorTot / ListaModulos.Count
                        For i As Integer = 0 To ListaModulos.Count - 1
                            ListaModulos(i).Valor += qtdf
                            ListaModulos(i).ValorTotal = ListaModulos(i).Quantidade * ListaModulos(i).Valor
                        Next
                    End If

                Case 1
                    Total += frmRel.DtvResumo.Item(4, coun).Value * markRevest
                Case 4
                    Total += frmRel.DtvResumo.Item(4, coun).Value * markAcc
                Case 3
                    Total += frmRel.DtvResumo.Item(4, coun).Value * markborda
            End Select

            Custo += frmRel.DtvResumo.Item(4, coun).Value
            Total *= Markup

        Next

        ' The figure used for the percentages and outputs is the sum of module ValorTotal values,
        ' including the shares added in the loop above.
        Total = 0
        For i As Integer = 0 To ListaModulos.Count - 1
            Total += ListaModulos(i).ValorTotal
        Next

        ' Each rate is read as a percentage. For example, Total 1000 and comissao 5 give 50.
        TotComissao = (Total * comissao * 1) / 100
        TotMontagem = (Total * montagem * 1) / 100
        TotImposto = (Total * imposto * 1) / 100
        TotRT = (Total * rt * 1) / 100
        TotAdic = (Total * adicional * 1) / 100
        TotDesconto = (Total * desconto * 1) / 100

        ' These amounts are added to the running totals rather than assigned. All are rounded to
        ' two places except Totalrt.
        Totalcomissao = Totalcomissao + Math.Round(TotComissao, 2)
        Totalmontagem = Totalmontagem + Math.Round(TotMontagem, 2)
        Totalimposto = Totalimposto + Math.Round(TotImposto, 2)
        Totalrt = Totalrt + TotRT
        Totaladicional = Totaladicional + Math.Round(TotAdic, 2)
        TotalDescontoMax = TotalDescontoMax + Math.Round(TotDesconto, 2)

        ' Faturamento, ValorTotal and ValorFinal all end up as Total rounded to two decimals.
        Faturamento = Math.Round(Total, 2)

        ValorTotal = Math.Round(Total, 2)
        ValorFinal = Math.Round(Faturamento, 2)

        CustoTotal = Math.Round(Custo, 2)

    End Sub

    ''' <summary>
    ''' Checks each persistent reactor of the entity, opened read-only. Each Group found overwrites
    ''' name and grdescrip, so the last group wins. It returns an empty string when there is no
    ''' group or when an AutoCAD exception is caught and ignored. The transaction is only read from
    ''' and is disposed without a commit.
    ''' </summary>
    Private Function FindGroup(ByVal ent As Entity, ByVal db As Database, ByRef grdescrip As String) As String

        Dim name As String = ""
        Dim ObjId As ObjectId
        Try
            Using trans As Transaction = db.TransactionManager.StartTransaction()
                Dim possibleGroups As ObjectIdCollection = ent.GetPersistentReactorIds
                Dim isitAGroup As Boolean = False
                For Each ObjId In possibleGroups
                    Dim dbobj As DBObject = trans.GetObject(ObjId, OpenMode.ForRead)
                    If TypeOf dbobj Is Group Then
                        Dim currgr As Group = TryCast(dbobj, Group)
                        isitAGroup = True
                        name = currgr.Name
                        grdescrip = currgr.Description

                    End If
                Next
            End Using
        Catch acex As Autodesk.AutoCAD.Runtime.Exception

        End Try
        Return name

    End Function

    ''' <summary>
    ''' Uses the caller's transaction. A block reference named "rede" ends the scan: its extents
    ''' alone are returned, and StrExtents uses its scale factors in X, Z, Y order. Otherwise the
    ''' extents of all other block references and Solid3d entities are merged.
    ''' </summary>
    Public Function GetExtents(ByVal tr As Transaction, ByVal ids As ObjectId()) As Extents3d

        Dim extModulos As Extents3d = New Extents3d
        Dim extMovel As Extents3d = New Extents3d
        Dim ed As Editor = Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim ext As Extents3d
        Dim FindRed As Boolean = False
        Dim ent As Entity
        Dim id As ObjectId

        Dim blk As BlockReference

        For Each id In ids
            ent = TryCast(tr.GetObject(id, OpenMode.ForRead), Entity)

            If Not ent Is Nothing Then

                If TypeOf ent Is BlockReference Then
                    blk = CType(ent, BlockReference)
                    If blk.Name = "rede" Then
                        FindRed = True
                        ' This changes the current UCS of the active editor to the block's
                        ' transform, which is a visible side effect for the user.
                        ed.CurrentUserCoordinateSystem = blk.BlockTransform
                        ed.UpdateScreen()
                        extMovel.AddExtents(ent.GeometricExtents)
                        Exit For
                    Else
                        extModulos.AddExtents(ent.GeometricExtents)
                    End If

                ElseIf TypeOf ent Is Solid3d Then
                    extModulos.AddExtents(ent.GeometricExtents)
                End If

            End If
            ' Lets the form handle pending Windows messages between entities during long
            ' selections.
            Application.DoEvents()
        Next

        If FindRed Then
            ext = extMovel
            StrExtents = "  Dimensões: ( " & CStr(Math.Round(blk.ScaleFactors.X, 1)) & " x " & CStr(Math.Round(blk.ScaleFactors.Z, 1)) & " x " & CStr(Math.Round(blk.ScaleFactors.Y, 1)) & " )"
        Else
            ext = extModulos
            Dim width As Double = 0
            Dim height As Double = 0
            Dim deep As Double = 0
            Dim max_pnt As Point3d = ext.MaxPoint()
            Dim max_x As Double = max_pnt.X
            Dim max_y As Double = max_pnt.Y
            Dim max_z As Double = max_pnt.Z
            Dim min_pnt As Point3d = ext.MinPoint()
            Dim min_x As Double = min_pnt.X
            Dim min_y As Double = min_pnt.Y
            Dim min_z As Double = min_pnt.Z
            ' Height comes from Z and depth from Y. For example, min (0,0,0) and max (60,45,200)
            ' give "( 60 x 200 x 45 )".
            width = max_x - min_x
            height = max_z - min_z
            deep = max_y - min_y
            StrExtents = "  Dimensões: ( " & CStr(Math.Round(width, 1)) & " x " & CStr(Math.Round(height, 1)) & " x " & CStr(Math.Round(deep, 1)) & " )"
        End If


        Return ext

    End Function

#Region "Banco"

    ''' <summary>
    ''' Closing before opening makes sure the connection starts fresh. Every CodigoTipo row is read
    ''' until the trimmed, lower-cased Codigo equals the lower-cased nome. nome itself is not
    ''' trimmed. There is no Try, so query errors reach the caller.
    ''' </summary>
    Private Function ExisteMovel(ByVal nome As String) As Boolean

        Dim Res As Boolean = False

        conexão.Close()
        conexão.Open()

        Dim cmd As DbCommand
        Dim rst As DbDataReader
        Dim sql As String

        cmd = conexão.CreateCommand()
        sql = "SELECT Codigo,Tipo FROM dbo.CodigoTipo"
        cmd.CommandText = sql
        rst = cmd.ExecuteReader

        If rst.HasRows Then
            While rst.Read()
                If LCase(LTrim(RTrim(rst.Item(0).ToString))) = LCase(nome) Then
                    Res = True
                    Exit While
                End If
            End While
        End If
        conexão.Close()

        Return Res

    End Function

    ''' <summary>
    ''' Falls back to "domus" when the file is missing or no line matches. A matching line needs at
    ''' least five comma-separated cells. For example, "A1,x,y,z,tab" returns "tab" for movel "A1",
    ''' with the fifth cell left untrimmed.
    ''' </summary>
    Private Function GetTabelaMovel(ByVal movel As String) As String

        Dim tabelaModulo As String = "domus"
        Dim reader As StreamReader
        Dim linhasarquivo() As String
        Dim celulaarquivo() As String
        Dim SQLContent As String
        Dim itens As String

        If System.IO.File.Exists(mpath & "listamodulos.txt") Then

            reader = New StreamReader(mpath & "listamodulos.txt")
            SQLContent = reader.ReadToEnd()
            reader.Close()

            'Separa linhas
            linhasarquivo = SQLContent.Split(Chr(13))

            'Separa celulas
            For Each itens In linhasarquivo

                ' In VB, comparing a String with Nothing is also true for "", so empty pieces are
                ' skipped.
                If Not itens = Nothing Then
                    celulaarquivo = itens.Split(",")
                    If celulaarquivo.Count > 4 Then
                        If Trim(celulaarquivo(0).Replace(vbLf, "")) = Trim(movel) Then
                            tabelaModulo = celulaarquivo(4)
                            Exit For
                        End If
                    End If
                End If
            Next

        End If

        Return tabelaModulo

    End Function

    ''' <summary>
    ''' A row matches when the lower-cased codigo contains its trimmed first column. Later matches
    ''' overwrite earlier ones, so the last matching row sets the result. It returns "INF" when no
    ''' row matches and "IRR" on any exception.
    ''' </summary>
    Public Function GetTipoMovel(ByVal codigo As String) As String

        Dim tipo As String = "INF"
        Dim DRead As SqlDataReader
        Dim sqlCmd As SqlCommand
        Dim sqlF As String

        Try

            If conexão.State = System.Data.ConnectionState.Closed Then
                conexão.Open()
            End If

            sqlF = "select * from CodigoTipo"

            sqlCmd = New SqlClient.SqlCommand(sqlF, conexão)

            DRead = sqlCmd.ExecuteReader()
            While DRead.Read
                If LCase(codigo).Contains(LCase(Trim(DRead(0)))) Then
                    tipo = Trim(DRead(1).ToString)
                End If
            End While

            conexão.Close()

        Catch erro As System.Exception

            ' "IRR" is set when reading the codes fails.
            tipo = "IRR"
            conexão.Close()

        End Try

        Return tipo

    End Function

    ''' <summary>
    ''' Fills Ch, Fex, Fin and F1 to F4 from columns 6 and 13 to 18 of the first Pecas row that
    ''' matches. Values already set by the caller stay as they are if nothing matches or an error
    ''' occurs.
    ''' </summary>
    Private Sub UpdateMatsPecas(ByVal peca As String, ByVal tabela As String, ByVal tipo As String, ByRef Ch As String, ByRef Fex As String, ByRef Fin As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String, ByRef F4 As String)

        Dim DRead As SqlDataReader
        Dim cont As Integer
        Dim cmd As SqlCommand
        Dim sqlF As String
        Dim itens() As String
        Dim nome As String
        Dim ex As System.Exception

        If conexão.State = System.Data.ConnectionState.Closed Then
            conexão.Open()
        End If

        ''testa o nome da peça
        itens = peca.Split(";")
        nome = Nothing
        ' Only the text before the first ";" names the piece. For example, "topoa;..." gives
        ' "topoa", which the Select below maps to "topo".
        If itens.Count > 1 Then
            nome = Trim(itens(0)).Replace(vbLf, "")
        Else
            nome = Trim(peca).Replace(vbLf, "")
        End If

        ' Variant names are folded into their base name, such as "ptbasc_sd" to "ptbasc". Names
        ' not listed pass through unchanged.
        Select Case nome
            Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                nome = "topo"
            Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te"
                nome = "ptabrir"
            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_ie", "ptbasc_sd", "ptbasc_se", "ptbasc_td", "ptbasc_te"
                nome = "ptbasc"
            Case "ptintinf", "ptintinf_id", "ptintinf_ie"
                nome = "ptintinf"
            Case "ptextinf", "ptextinf_id", "ptextinf_ie"
                nome = "ptextinf"
            Case "ptintsup", "ptintsup_sd", "ptintsup_se"
                nome = "ptintsup"
            Case "ptextsup", "ptextsup_sd", "ptextsup_se"
                nome = "ptextsup"
            Case "ptinttot", "ptinttot_td", "ptinttot_te"
                nome = "ptinttot"
            Case "ptexttot", "ptexttot_td", "ptexttot_te"
                nome = "ptexttot"

        End Select

        sqlF = "select * from Pecas"

        cmd = conexão.CreateCommand()
        cmd.CommandText = sqlF
        cont = 0

        Try

            DRead = cmd.ExecuteReader

            While DRead.Read

                If LCase(Trim(DRead.Item(0).ToString)) = LCase(tabela) And
                    LCase(Trim(DRead.Item(1).ToString)) = LCase(tipo) And
                    LCase(Trim(DRead.Item(2).ToString)) = LCase(nome) Then
                    Ch = Trim(DRead.Item(6).ToString)
                    Fex = Trim(DRead.Item(13).ToString)
                    Fin = Trim(DRead.Item(14).ToString)
                    F1 = Trim(DRead.Item(15).ToString)
                    F2 = Trim(DRead.Item(16).ToString)
                    F3 = Trim(DRead.Item(17).ToString)
                    F4 = Trim(DRead.Item(18).ToString)
                    Exit While
                End If

            End While

            ' The fallback pass drops the tipo condition. It runs only if Ch is still empty or
            ' Nothing, so a non-empty Ch from the caller skips it. The first reader is closed
            ' before the command runs again on the same connection.
            If Ch = Nothing Then
                DRead.Close()
                DRead = cmd.ExecuteReader
                While DRead.Read

                    If LCase(Trim(DRead.Item(0).ToString)) = LCase(tabela) And
                            LCase(Trim(DRead.Item(2).ToString)) = LCase(nome) Then

                        Ch = Trim(DRead.Item(6).ToString)
                        Fex = Trim(DRead.Item(13).ToString)
                        Fin = Trim(DRead.Item(14).ToString)
                        F1 = Trim(DRead.Item(15).ToString)
                        F2 = Trim(DRead.Item(16).ToString)
                        F3 = Trim(DRead.Item(17).ToString)
                        F4 = Trim(DRead.Item(18).ToString)
                        Exit While
                    End If

                End While
            End If

            conexão.Close()

        Catch ex

            ' Any error leaves the outputs as they were at that moment and only closes the
            ' connection.
            conexão.Close()

        End Try


    End Sub

#End Region

End Class
