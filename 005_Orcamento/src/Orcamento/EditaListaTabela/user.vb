' Shared module state and database helpers for an AutoCAD add-in, plus plain data classes for
' materials, search results and parts. Every query goes through the one shared connection conexão.
' The table helpers fill a DataSet, while GetConfig, GetValor and GetMaterial read single rows and
' close the connection when done. SetMat builds on GetMaterial: it caches each material code once
' in ListaMateriais and also records type 3 codes in ListaFitas. conexão, ListaMateriais and
' ListaFitas must be assigned before these helpers run.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports System.Drawing
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.Windows
Imports Autodesk.AutoCAD.Internal

Namespace Orcamento.EditaListaTabela
''' <summary>
''' Module members are global to the namespace, so this connection and these lists are shared by
''' every caller.
''' </summary>
Module Globals

    ''' <summary>
    ''' Shared by every query below. It must be assigned before any helper runs, and each helper
    ''' opens or closes it itself rather than expecting a particular state.
    ''' </summary>
    Public conexão As SqlConnection
    Public ConnString As String = "Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True"

    Public Usuario As String
    Public vPecas(,) As String

    'Variaveis
    Public doc As Document
    Public ed As Editor
    Public db As Database
    ''' <summary>
    ''' Cache of materials already loaded, filled only by SetMat. It must be non-Nothing before
    ''' SetMat runs, because SetMat reads Count on it.
    ''' </summary>
    Public ListaMateriais As List(Of Materiais)
    ''' <summary>
    ''' Codes of type 3 materials, added by SetMat. It must also be created beforehand, since SetMat
    ''' calls Find on it.
    ''' </summary>
    Public ListaFitas As List(Of Fitas)

    Public CopyRight As String = "Copyright (c) 2020 CyneVex Softwares"
    ''' <summary>
    ''' Prefix joined directly to the texture column in GetMaterial with no separator added, so the
    ''' stored value must start with whatever separator it needs.
    ''' </summary>
    Public filetex As String = "C:\CyneVexTexturas"
    ''' <summary>
    ''' Application folder with a trailing separator, so the paths below can be built by simple
    ''' concatenation.
    ''' </summary>
    Public mpath As String = My.Application.Info.DirectoryPath & "\"
    ''' <summary>
    ''' Parent of the application folder: everything before the last directory separator in
    ''' DirectoryPath.
    ''' </summary>
    Public dirdomus As String = My.Application.Info.DirectoryPath.Substring(0, My.Application.Info.DirectoryPath.LastIndexOf(IO.Path.DirectorySeparatorChar))

    Public xres As String = mpath & "xres\"
    ''' <summary>
    ''' Fallback texture that GetMaterial returns when its lookup throws.
    ''' </summary>
    Public mdfcru As String = mpath & "mdf_cru.jpg"

    ''' <summary>
    ''' Returns a DataSet holding one table named Materiais with every row. SqlDataAdapter.Fill
    ''' opens the connection itself if it is closed and restores that state afterwards.
    ''' </summary>
    Public Function MateriaisDS() As DataSet
        Dim sql As String = "SELECT * FROM Materiais"
        Dim scm As New SqlCommand(sql, conexão)
        Dim sda As New SqlDataAdapter(scm)
        Dim ds As New DataSet
        sda.Fill(ds, "Materiais")

        Return ds
    End Function
    Public Function CategoriasDS() As DataSet
        Dim sql As String = "SELECT * FROM Marcas"
        Dim scm As New SqlCommand(sql, conexão)
        Dim sda As New SqlDataAdapter(scm)
        Dim ds As New DataSet
        sda.Fill(ds, "Marcas")

        Return ds
    End Function

    Public Function UsuariosDS() As DataSet
        Dim sql As String = "SELECT * FROM Usuarios"
        Dim scm As New SqlCommand(sql, conexão)
        Dim sda As New SqlDataAdapter(scm)
        Dim ds As New DataSet
        sda.Fill(ds, "Usuarios")

        Return ds
    End Function

    Public Function PecasDS() As DataSet

        Dim sql As String = "SELECT * FROM Pecas"
        Dim scm As New SqlCommand(sql, conexão)
        Dim sda As New SqlDataAdapter(scm)
        Dim ds As New DataSet
        sda.Fill(ds, "Pecas")

        Return ds
    End Function

    Public Function CodigoTipoDS() As DataSet

        Dim sql As String = "SELECT * FROM CodigoTipo"
        Dim scm As New SqlCommand(sql, conexão)
        Dim sda As New SqlDataAdapter(scm)
        Dim ds As New DataSet
        sda.Fill(ds, "CodigoTipo")

        Return ds
    End Function
    ''' <summary>
    ''' Returns column 2 of the Usuarios row whose column 0 equals nome exactly. If several rows
    ''' match, the last one wins; if none match, the result is Nothing.
    ''' </summary>
    Public Function VerificaUser(ByVal nome As String) As String

        Dim senha As String = Nothing
        Dim sql As String = "SELECT * FROM Usuarios"
        Dim scm As New SqlCommand(sql, conexão)
        Dim sda As New SqlDataAdapter(scm)
        Dim ds As New DataSet
        sda.Fill(ds, "usuarios")

        For Each row As DataRow In ds.Tables("Usuarios").Rows
            If row.Item(0).ToString() = nome Then
                senha = row.Item(2).ToString()

            End If
        Next

        Return senha
    End Function

    ''' <summary>
    ''' Looks up a setting in Parametros by code, ignoring case and surrounding spaces, and returns
    ''' the trimmed third column as a string. No match gives "0" and an SqlException gives "1". The
    ''' connection is closed in every case.
    ''' </summary>
    Public Function GetConfig(ByVal codeitem As String)

        If conexão.State = ConnectionState.Closed Then conexão.Open()

        Dim value As Object = 0

        Dim sql As String = "SELECT * FROM Parametros WHERE LOWER(LTRIM(RTRIM(Codigo)))=@codigo"
        Dim leitor As SqlDataReader

        Dim Comando As SqlCommand = conexão.CreateCommand()
        Comando.CommandText = sql
        ' Lowercased here so it can match the LOWER applied to Codigo in the query.
        Comando.Parameters.AddWithValue("@codigo", If(LCase(codeitem), ""))
        Try
            leitor = Comando.ExecuteReader()
            While (leitor.Read())
                ' The loop keeps overwriting value, so if several rows match, the last row's value
                ' is returned.
                value = Trim(leitor.Item(2))
            End While
        Catch ex As SqlException
            value = 1
        Finally
            conexão.Close()
        End Try

        ' Trim turns the numeric defaults into strings too, so callers always receive text such as
        ' "0".
        value = Trim(value)

        Return value

    End Function

    ''' <summary>
    ''' Draws a 30x30 preview of a panel: white background, black frame, and a 3-pixel red line for
    ''' each edge string that is set. f1 is the top, f2 the bottom, f3 the left and f4 the right.
    ''' Both Nothing and "" compare equal to Nothing here, so either one leaves that edge undrawn.
    ''' The caller owns the returned bitmap.
    ''' </summary>
    Public Function GetPreview(ByVal f1 As String, ByVal f2 As String, ByVal f3 As String, ByVal f4 As String) As Drawing.Bitmap

        Dim img As New Drawing.Bitmap(30, 30)

        Dim g As Graphics = Graphics.FromImage(img)

        ' set background color
        g.FillRectangle(Brushes.White, New Rectangle(0, 0, 30, 30))

        g.DrawRectangle(Pens.Black, New Rectangle(1, 1, 27, 27))

        Dim pen As New Pen(Brushes.Red, 3)

        If f1 <> Nothing Then g.DrawLine(pen, New Point(3, 3), New Point(27, 3))

        If f2 <> Nothing Then g.DrawLine(pen, New Point(3, 26), New Point(27, 26))

        If f3 <> Nothing Then g.DrawLine(pen, New Point(3, 3), New Point(3, 27))

        If f4 <> Nothing Then g.DrawLine(pen, New Point(26, 3), New Point(26, 27))

        pen.Dispose()
        g.Dispose()

        Return img

    End Function
    ''' <summary>
    ''' Função de retorno de valores em tabelas
    ''' </summary>
    ''' <param name="Tabela">Qualñ tabela será pesquisa</param>
    ''' <param name="Codigo">Qual codigo ser'a pesquisado</param>
    ''' <param name="Coluna">Código da coluna da tabela</param>
    Public Function GetValor(ByVal Tabela As String, ByVal Codigo As String, ByVal Coluna As Integer) As String

        Dim value As String = Nothing

        ' Closing before opening makes the open succeed whether the connection was left open or
        ' closed.
        conexão.Close()
        conexão.Open()

        ' Tabela is placed into the statement as is, so it must name an existing table that has a
        ' Codigo column; only Codigo is passed as a parameter.
        Dim sql As String = "SELECT * FROM " & Tabela & " WHERE Codigo =@codigo"
        Dim leitor As SqlDataReader

        Dim Comando As SqlCommand = conexão.CreateCommand()
        Comando.CommandText = sql
        Comando.Parameters.AddWithValue("@codigo", If(Codigo, ""))
        Try
            leitor = Comando.ExecuteReader()
            ' Only the first matching row is read. A missing row, a DBNull cell, an SQL error or a
            ' Coluna index past the last column all return Nothing.
            If leitor.Read() Then
                If Not IsDBNull(leitor.Item(Coluna)) Then
                    value = Trim(leitor.Item(Coluna))
                End If
            End If


        Catch ex As SqlException
            value = Nothing
        Catch ex As System.IndexOutOfRangeException
            value = Nothing
        Finally
            conexão.Close()
        End Try

        value = value

        Return value
    End Function
    '''<summary>
    ''' Função para Leitura dos dados de um Material da tabela no banco de dados
    ''' </summary>
    ''' <param name="codigo">Codigo do material</param>
    ''' <param name="descri">Descrição do material</param>
    ''' <param name="texmat">Caminho relativo para a Textura</param>
    ''' <param name="refr">Valor reflectancia da cor do material</param>
    ''' <param name="refl">Valor relectividade do material</param>
    ''' <param name="opac">Valor de transluscência do material</param>
    ''' <param name="clr">Valor da cor do material apenas para ploting de objetos 2D</param>
    Public Function GetMaterial(ByVal codigo As String, ByRef descri As String, ByRef texmat As String,
                                ByRef refr As Double, ByRef refl As Double, ByRef opac As Double, ByRef clr As Integer,
                                ByRef base As Double, ByRef altu As Double, ByRef esp As Integer, ByRef tipo As Integer, ByRef valor As Double) As Boolean

        ' Ok becomes True only when a row is found and every output is assigned, so callers can
        ' tell a found material from default values.
        Dim Ok As Boolean = False

        Try

            ' Outputs are reset first, so when no row matches they come back as Nothing or zero
            ' instead of keeping the caller's old values.
            descri = Nothing
            texmat = Nothing
            clr = Nothing
            refr = Nothing
            refl = Nothing
            opac = Nothing
            base = Nothing
            altu = Nothing
            esp = Nothing
            tipo = Nothing
            valor = Nothing

            If conexão.State = ConnectionState.Closed Then conexão.Open()

            ' Both sides are trimmed, so a code stored with padding still matches the trimmed
            ' argument.
            Dim sql As String = "SELECT * FROM Materiais WHERE LTRIM(RTRIM(Codigo))=@codigo"
            Dim Comando As SqlCommand = conexão.CreateCommand()
            Comando.CommandText = sql
            Comando.Parameters.AddWithValue("@codigo", Trim(codigo))

            Dim leitor As SqlDataReader = Comando.ExecuteReader()

            If leitor.Read() Then
                ' Column positions are fixed: 1 description, 4 type, 5 value, 10 base, 11 height,
                ' 12 thickness, 14 texture, 21 colour, 26 to 28 reflectance, reflectivity and
                ' opacity. Trimmed text is converted implicitly to the numeric outputs, and a
                ' failed conversion falls into the Catch below.
                descri = If(IsDBNull(leitor.Item(1)), "", Trim(leitor.Item(1)))
                texmat = If(IsDBNull(leitor.Item(14)), "", filetex & Trim(leitor.Item(14)))
                clr = If(IsDBNull(leitor.Item(21)), 0, Trim(leitor.Item(21)))
                refr = If(IsDBNull(leitor.Item(26)), 0, Trim(leitor.Item(26)))
                refl = If(IsDBNull(leitor.Item(27)), 0, Trim(leitor.Item(27)))
                opac = If(IsDBNull(leitor.Item(28)), 0, Trim(leitor.Item(28)))
                tipo = If(IsDBNull(leitor.Item(4)), 0, Trim(leitor.Item(4)))
                valor = If(IsDBNull(leitor.Item(5)), 0, Trim(leitor.Item(5)))
                base = If(IsDBNull(leitor.Item(10)), 0, Trim(leitor.Item(10)))
                altu = If(IsDBNull(leitor.Item(11)), 0, Trim(leitor.Item(11)))
                esp = If(IsDBNull(leitor.Item(12)), 0, Trim(leitor.Item(12)))
                Ok = True
            End If

            conexão.Close()

        Catch ex As System.Exception

            ' On any exception the description becomes "..." and the texture becomes the raw
            ' texture image. base, altu, esp, tipo and valor keep whatever was assigned before the
            ' failure. Ok stays False.
            descri = "..."
            texmat = mdfcru
            clr = Nothing
            refr = Nothing
            refl = Nothing
            opac = Nothing
            conexão.Close()

        End Try

        Return Ok

    End Function

    ''' <summary>
    ''' Função que guarda em Lista os materiais contidos no projeto para posterior edição quando necessário
    ''' </summary>
    ''' <param name="Codigo">Codido do Material</param>
    Public Sub SetMat(ByVal Codigo As String)

        Dim Cod As String = Codigo

        Dim mat As Materiais = Nothing

        If Cod <> "" Then

            If ListaMateriais.Count > 0 Then
                mat = ListaMateriais.Find(Function(m) m.Codigo = Cod)
            Else
                ' An empty list is replaced by a new one, and mat stays Nothing, so the lookup
                ' below still runs.
                ListaMateriais = New List(Of Materiais)
            End If

            If IsNothing(mat) Then

                'Declare all variables required
                Dim descr As String = Nothing
                Dim rex, ref, opa As Single
                Dim base As Single = 0
                Dim altura As Single = 0
                Dim esp As Single = 0
                Dim tipo As Integer = 0
                Dim texmat As String = Nothing
                Dim cor As Integer = 0
                Dim valor As Single = 0

                ' The locals are Single while GetMaterial takes Double and Integer ByRef
                ' parameters, so the values are converted on the way in and copied back converted.
                If GetMaterial(Cod, descr, texmat, rex, ref, opa, cor, base, altura, esp, tipo, valor) Then
                    Dim mt As New Materiais
                    mt.Codigo = Cod
                    mt.Descricao = descr
                    mt.Base = base
                    mt.Altura = altura
                    mt.Espessura = esp
                    mt.Tipo = tipo
                    mt.Textura = texmat
                    mt.Cor = cor
                    mt.Glossness = rex
                    mt.Reflectivity = ref
                    mt.Transparecy = opa
                    mt.Valor = valor

                    ListaMateriais.Add(mt)

                    ' Type 3 materials are also listed in ListaFitas, once per code. For example,
                    ' code "X" with type 3 adds one entry with its code and description.
                    If tipo = 3 Then
                        If IsNothing(ListaFitas.Find(Function(f) f.Codigo = Cod)) Then
                            Dim ft As New Fitas
                            ft.Codigo = Cod
                            ft.Descicao = descr
                            ListaFitas.Add(ft)
                        End If
                    End If

                End If


            End If

        End If

    End Sub

End Module

''' <summary>
''' Classe de Materiais e suas caracteristicas
''' </summary>
Public Class Materiais

    Public Property Codigo As String
    Public Property Descricao As String
    Public Property Tipo As Integer
    Public Property Base As Single
    Public Property Altura As Single
    Public Property Espessura As Single
    Public Property Valor As Single
    Public Property Textura As String
    ''' <summary>
    ''' Typed Object but stored in a Single field, so an Integer colour assigned here reads back as
    ''' a boxed Single.
    ''' </summary>
    Public Property Cor As Object
        Get
            Return _Color
        End Get
        Set(value As Object)
            _Color = value
        End Set
    End Property
    Public Property Glossness As Single
    Public Property Reflectivity As Single
    Public Property Transparecy As Single

    Private _Color As Single

End Class
''' <summary>
''' Lightweight row for material search results: code, description, brand number and image path.
''' </summary>
Public Class MatSearch

    Public Property Codigo As String

    Public Property Descicao As String

    Public Property Marca As Integer

    Public Property Imagem As String

End Class
''' <summary>
''' One part record. Every property has a non-null default, so a new instance can be filled field by
''' field. Layer defaults to "0", and ListaFerragens is a separate new list for each instance.
''' </summary>
Public Class Pecas

    Public Property Numero As Integer = 0
    Public Property Handle As String = String.Empty

    Public Property Codigo As String = String.Empty
    Public Property Descricao As String = String.Empty

    Public Property Base As Single = 0.0F
    Public Property Altura As Single = 0.0F
    Public Property Esp As Single = 0.0F

    Public Property Layer As String = "0"

    Public Property Ch As String = String.Empty

    Public Property Rex As String = String.Empty

    Public Property Rin As String = String.Empty

    ''' <summary>
    ''' F1 to F4 are edge strings, the same shape of input that GetPreview takes for its four edges.
    ''' </summary>
    Public Property F1 As String = String.Empty

    Public Property F2 As String = String.Empty

    Public Property F3 As String = String.Empty

    Public Property F4 As String = String.Empty

    Public Property Outros As Integer = 0

    Public Property Rota As Integer = 0

    Public Property FlagMat As Integer = 0

    Public Property RevBordas As Integer = 0

    Public Property Borda2 As Integer = 0

    Public Property Travessa As String = String.Empty

    Public Property Puxador As String = String.Empty

    Public Property PosPuxador As Integer = 0

    Public Property QtTravessas As Integer = 0

    Public Property ListaFerragens As New List(Of Ferragens)

    Public Property Tipo As Integer = 0

    ''' <summary>
    ''' X0 to Z0 and AngleX to AngleZ hold position and rotation, all starting at zero.
    ''' </summary>
    Public Property X0 As Single = 0.0

    Public Property Y0 As Single = 0.0

    Public Property Z0 As Single = 0.0

    Public Property AngleX As Single = 0.0

    Public Property AngleY As Single = 0.0

    Public Property AngleZ As Single = 0.0

End Class

End Namespace
