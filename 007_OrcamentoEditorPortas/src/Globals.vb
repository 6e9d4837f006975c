' Shared state and database helpers for an editor that runs inside AutoCAD: a single SqlConnection
' serves lookups in the Parametros, Materiais, CodigoTipo and Usuarios tables, and module lists
' act as in-memory caches. Materials follow one path: SetMat checks the ListaMateriais cache,
' GetMaterial reads the row, and CriaMat writes a render material into the drawing database db.
' Part type lookups need PopCodigoTipo to fill ListaCodigoTipo first, and GetTipoMovel then
' matches part codes against it. Access checks read the AutoLISP symbol mUser through ObterVar and
' the user's level through VerificaUser. The code does not create conexão, db, doc, ListaMateriais
' or ListaFitas, so they must be assigned before these helpers run.
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Geometry

Module Globals
    ''' <summary>
    ''' Every query helper here opens this connection when needed and closes it after its own query,
    ''' so callers cannot count on it staying open between calls.
    ''' </summary>
    Public conexão As SqlConnection
    Public MainInstance As FrmEditor

    ''' <summary>
    ''' Application folder with a trailing backslash, so the subfolder paths below can be joined to
    ''' it directly.
    ''' </summary>
    Public mpath As String = My.Application.Info.DirectoryPath & "\"
    Public xres As String = mpath & "xres\"
    ''' <summary>
    ''' Root that GetMaterial puts in front of the texture file name read from the database, with no
    ''' separator added between them.
    ''' </summary>
    Public filetex As String = "C:\DomusCADTexturas"
    Public pedidos As String = mpath & "pedidos\"
    Public OpCorr As Boolean = False
    Public flagMsg As Boolean = False
    Public mEsc As Boolean = False
    Public mdfcru As String = mpath & "mdf_cru.jpg"
    Public ConnString As String = "Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True"


    'Variavel que recebe valor do parametro se independe de tampos para letreiros 0-depende 1- não depende
    Public confTampos As Integer

    ''' <summary>
    ''' Returns the value column (index 2) of the Parametros row whose code matches codeitem,
    ''' ignoring case and outer spaces, as a trimmed string. It gives "0" when there is no
    ''' connection, no row, a null value or an AutoCAD runtime exception.
    ''' </summary>
    Function Config(ByVal codeitem As String)

        Config = "0"

        If IsNothing(conexão) = False Then
            ' Closing first keeps Open from failing when an earlier caller left the connection
            ' open, and closing an already closed SqlConnection does nothing.
            conexão.Close()
            conexão.Open()

            ' Normalised the same way as the SQL side, so "  ABC " in either place becomes "abc"
            ' and they match.
            Dim codito = LCase(LTrim(RTrim(codeitem)))


            Dim s As String = "SELECT * FROM Parametros WHERE LOWER(LTRIM(RTRIM(Codigo)))=@codigo"

            Dim dr As SqlDataReader
            Dim cmd As SqlCommand = conexão.CreateCommand
            cmd.CommandText = s
            cmd.Parameters.AddWithValue("@codigo", codito)
            Try
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    If IsDBNull(dr(2)) = False Then
                        Config = Trim(CType(dr(2), String))
                    Else
                        Config = "0"
                    End If
                End If
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
                Config = "0"
            End Try
            conexão.Close()
        End If
        Return Config
    End Function
    ''' <summary>
    ''' Adds a render material named nomat to the drawing's material dictionary unless one with that
    ''' name already exists. color is a packed ARGB integer, refr, refl and opac are percentages,
    ''' rota turns the texture mapping, and isPux switches to a metallic material with no texture
    ''' file.
    ''' </summary>
    Sub CriaMat(ByVal nomat As String, ByVal texmat As String, ByVal color As Integer, ByVal refr As Single, ByVal refl As Single, ByVal opac As Single, Optional ByVal rota As Boolean = False, Optional ByVal isPux As Boolean = False)
        Try
            ' Line feeds and outer spaces are removed so the dictionary key matches the code that
            ' SetMat stores in its cache.
            Dim mName As String = Trim(nomat.Replace(vbLf, ""))
            Using t As Transaction = db.TransactionManager.StartTransaction()
                ' Get the material dictionary object
                Dim materialDict As DBDictionary = t.GetObject(db.MaterialDictionaryId, OpenMode.ForRead)

                ' Cannot modify the contents of a dictionary while iterating
                ' it's contents.
                For Each m In materialDict
                    ' Exact key match. Leaving here disposes the transaction without a commit, so
                    ' the drawing stays unchanged.
                    If m.Key = mName Then
                        Exit Sub
                    End If
                Next

                ' Need to open the dictionary for write
                materialDict = t.GetObject(db.MaterialDictionaryId, OpenMode.ForWrite)
                ' Create a new material
                Dim newMaterial As New Material()
                newMaterial.Name = mName

                ' Without rota the mapping scale sits on the diagonal (0.01, 0.01, 10, 0.1). With
                ' rota the 0.01 factors move off the diagonal, so X and Y swap roles in the
                ' texture coordinates.
                Dim v1 As Double = If(rota, 0.0, 0.01)
                Dim v2 As Double = If(rota, 0.01, 0.0)

                'Agora vamos definir os componentes do material
                Dim mat As New Matrix3d({v1, v2, 0, 0, v2, v1, v2, 0, 0, v2, 10, 0, 0, 0, 0, 0.1})
                'Define o mapper 
                Dim map0 As New Mapper(Projection.Box, Tiling.Tile, Tiling.Tile, AutoTransform.TransformObject, mat)

                'Definir os componetes pertencentes ao material
                Dim matDifCol As System.Drawing.Color = System.Drawing.Color.FromArgb(color)
                Dim matDifColr As New EntityColor(matDifCol.R, matDifCol.G, matDifCol.B)
                Dim matCorDif As New MaterialColor(Method.Override, 1.0, matDifColr)

                'Define o mapa de textura pertencente ao componente
                Dim textura As MaterialMap
                ' A texture image is attached only when the file exists and the material is not a
                ' handle type. Otherwise the diffuse map uses the scene source and the diffuse
                ' colour shows.
                If System.IO.File.Exists(texmat) And isPux = False Then
                    Dim it As New ImageFileTexture()
                    it.SourceFileName = texmat
                    textura = New MaterialMap(Source.File, it, 1.0, map0)
                Else
                    textura = New MaterialMap(Source.Scene, Nothing, 1.0, map0)
                End If

                Dim matDif As New MaterialDiffuseComponent(matCorDif, textura)
                newMaterial.Diffuse = matDif

                'Definindo os componentes de reflexao
                Dim res As New MaterialMap(Source.Scene, Nothing, 1.0, map0)
                ' refr is a 0–100 percentage turned into a 0–1 gloss, so 40 becomes 0.4.
                Dim matRef As New MaterialSpecularComponent(matCorDif, textura, refr / 100)
                newMaterial.Reflection = res
                ' Same scaling for reflectivity, so 30 becomes 0.3.
                newMaterial.Reflectivity = refl / 100
                newMaterial.Specular = matRef


                ' opac is a transparency percentage. 25 gives opacity 1 - 0.25 = 0.75, and 0
                ' leaves the default opacity in place.
                If opac > 0.0 Then
                    'componetes de opacidade
                    Dim _opac = New MaterialMap(Source.Scene, Nothing, 1.0, map0)
                    Dim MatOpac As New MaterialOpacityComponent(1 - opac / 100, _opac)
                    'definindo os componentes de opacidade
                    newMaterial.Opacity = MatOpac
                End If
                'Definindo a refracao
                Dim MatRefrac As New MaterialRefractionComponent(1.0, res)
                newMaterial.Refraction = MatRefrac

                'Definindo modo do material
                If isPux = True Then
                    newMaterial.Mode = Mode.Advanced
                    newMaterial.IlluminationModel = IlluminationModel.MetalShader

                Else
                    newMaterial.Mode = Mode.Realistic
                    newMaterial.IlluminationModel = IlluminationModel.BlinnShader
                End If


                ' The material must be stored in the dictionary and registered with the
                ' transaction before the commit, or it would not be kept in the database.
                materialDict.SetAt(mName, newMaterial)
                t.AddNewlyCreatedDBObject(newMaterial, True)
                t.Commit()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message & vbCr & ex.StackTrace, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the material with code Codigo is cached in ListaMateriais and exists in the
    ''' drawing, loading it from the database on first use. Once a code is cached, later calls do
    ''' nothing, and that includes skipping the Aplicar link step.
    ''' </summary>
    Sub SetMat(ByVal Codigo As String, Optional ByVal Aplicar As Boolean = False)

        Dim mCodigo As String = Trim(Codigo).Replace(vbLf, "")

        Dim MMat As Materiais = Nothing

        ' Comparing a String to Nothing in VB is the same as comparing it to "", so empty codes
        ' are ignored here.
        If Not (mCodigo = "" Or mCodigo = Nothing) Then

            ' ListaMateriais must already be a list; only its Count is checked, not whether it is
            ' Nothing.
            If ListaMateriais.Count > 0 Then
                MMat = ListaMateriais.Find(Function(c) c.Codigo = mCodigo)
            End If

            If IsNothing(MMat) Then

                Dim _Descricao As String = Nothing
                Dim _Textura As String = Nothing
                Dim _Cor As Integer = Nothing
                Dim _Glossiness As Single = Nothing
                Dim _Refletividade As Single = Nothing
                Dim _Transparencia As Single = Nothing
                Dim _Tipo As Integer = Nothing
                Dim _Base As Single = Nothing
                Dim _Altura As Single = Nothing
                Dim _Espessura As Single = Nothing
                Dim _Valor As Single = Nothing
                Dim _Link1 As String = ""
                Dim _Link2 As String = ""
                Dim _Link3 As String = ""
                Dim _Dwg As String = ""

                Dim _Param1 As Single = Nothing
                Dim _Param2 As Single = Nothing
                Dim _Param3 As Single = Nothing
                Dim _Param4 As Single = Nothing
                Dim _Param5 As Single = Nothing
                Dim _Param6 As Single = Nothing
                Dim _Param7 As Single = Nothing
                Dim _Param8 As Single = Nothing
                Dim _Param9 As Single = Nothing
                Dim _Param10 As Single = Nothing
                Dim _Param11 As Single = Nothing
                Dim _Param12 As Single = Nothing
                Dim _Param13 As Single = Nothing
                Dim _Param14 As Single = Nothing
                Dim _Param15 As Single = Nothing
                Dim _Param16 As Single = Nothing
                Dim _Param17 As Single = Nothing
                Dim _Param18 As Single = Nothing
                Dim _Param19 As Single = Nothing
                Dim _Param20 As Single = Nothing
                Dim _Param21 As Single = Nothing
                Dim _Param22 As Single = Nothing
                Dim _Param23 As Single = Nothing
                Dim _Param24 As Single = Nothing
                Dim _Param25 As Single = Nothing
                Dim _Param26 As Single = Nothing

                ' False means no Materiais row has this code. In that case nothing is cached or
                ' created, so the next call queries the database again.
                If (GetMaterial(mCodigo, _Descricao, _Textura, _Dwg, _Glossiness, _Refletividade, _Transparencia, _Cor, _Base, _Altura, _Espessura, _Tipo, _Valor, _Link1, _Link2, _Link3, _Param1, _Param2, _Param3, _Param4, _Param5, _Param6, _Param7, _Param8, _Param9, _Param10, _Param11, _Param12, _Param13, _Param14, _Param15, _Param16, _Param17, _Param18, _Param19, _Param20, _Param21, _Param22, _Param23, _Param24, _Param25, _Param26) = True) Then

                    Dim _Material As New Materiais
                    _Material.Codigo = mCodigo
                    _Material.Descricao = _Descricao
                    _Material.Base = _Base
                    _Material.Altura = _Altura
                    _Material.Espessura = _Espessura
                    _Material.Tipo = _Tipo
                    _Material.Textura = _Textura
                    _Material.Cor = _Cor
                    _Material.Glossness = _Glossiness
                    _Material.Reflectivity = _Refletividade
                    _Material.Transparecy = _Transparencia
                    _Material.Valor = _Valor
                    _Material.Link1 = _Link1
                    _Material.Link2 = _Link2
                    _Material.Link3 = _Link3
                    _Material.Dwg = _Dwg

                    ' Database parameter columns 1 to 26 are kept in the fields aa through zz, in
                    ' the same order.
                    _Material.aa = _Param1
                    _Material.bb = _Param2
                    _Material.cc = _Param3
                    _Material.dd = _Param4
                    _Material.ee = _Param5
                    _Material.ff = _Param6
                    _Material.gg = _Param7
                    _Material.hh = _Param8
                    _Material.ii = _Param9
                    _Material.jj = _Param10
                    _Material.kk = _Param11
                    _Material.ll = _Param12
                    _Material.mm = _Param13
                    _Material.nn = _Param14
                    _Material.oo = _Param15
                    _Material.pp = _Param16
                    _Material.qq = _Param17
                    _Material.rr = _Param18
                    _Material.ss = _Param19
                    _Material.tt = _Param20
                    _Material.uu = _Param21
                    _Material.vv = _Param22
                    _Material.ww = _Param23
                    _Material.xx = _Param24
                    _Material.yy = _Param25
                    _Material.zz = _Param26

                    ' The material is cached before CriaMat runs, so a failed material creation
                    ' still leaves the code cached and it is not retried.
                    ListaMateriais.Add(_Material)
                    ' Type codes 5 to 10 give 1, which becomes isPux = True; every other type
                    ' gives 0, which becomes False. Glossiness takes the refr slot.
                    CriaMat(mCodigo, _Textura, _Cor, _Glossiness, _Refletividade, _Transparencia, False, If(_Tipo = 5 Or _Tipo = 6 Or _Tipo = 7 Or _Tipo = 8 Or _Tipo = 9 Or _Tipo = 10, 1, 0))

                    ' Materials of type 3 are also listed once each in ListaFitas, and the check
                    ' prevents duplicates.
                    If _Tipo = 3 AndAlso IsNothing(ListaFitas.Find(Function(c) c.Codigo = mCodigo)) Then

                        Dim neFita As New Fitas
                        neFita.Codigo = mCodigo
                        neFita.Descicao = _Descricao
                        ListaFitas.Add(neFita)

                    End If

                    ' Link1 and Link2 are loaded too, but Link3 is not. The nested calls use the
                    ' default Aplicar = False, so the links go only one level deep.
                    If Aplicar Then

                        If Trim(_Link1) <> "" Then
                            SetMat(_Link1)
                        End If
                        If Trim(_Link2) <> "" Then
                            SetMat(_Link2)
                        End If
                    End If
                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' Reads the Materiais row for codigo into the ByRef outputs and returns True only when a row
    ''' was found. Columns are read by fixed index, so the table's column order must match these
    ''' positions.
    ''' </summary>
    Function GetMaterial(ByVal codigo As String, ByRef descri As String, ByRef texmat As String, ByRef dwg As String, ByRef refr As Double, ByRef refl As Double, ByRef opac As Double, ByRef clr As Integer, ByRef base As Double, ByRef altu As Double, ByRef esp As Double, ByRef tipo As Integer, ByRef valor As Double, ByRef link1 As String, ByRef link2 As String, ByRef link3 As String, ByRef aa As Single, ByRef bb As Single, ByRef cc As Single, ByRef dd As Single, ByRef ee As Single, ByRef ff As Single, ByRef gg As Single, ByRef hh As Single, ByRef ii As Single, ByRef jj As Single, ByRef kk As Single, ByRef ll As Single, ByRef mm As Single, ByRef nn As Single, ByRef oo As Single, ByRef pp As Single, ByRef qq As Single, ByRef rr As Single, ByRef ss As Single, ByRef tt As Single, ByRef uu As Single, ByRef vv As Single, ByRef ww As Single, ByRef xx As Single, ByRef yy As Single, ByRef zz As Single) As Boolean
        Dim rw As Boolean = False
        Try
            ' The main outputs are cleared first so a missing row gives empty or zero values. aa
            ' through zz are not cleared and keep the caller's values when a column is null.
            descri = ""
            texmat = ""
            dwg = ""
            clr = 0
            refr = 0
            refl = 0
            opac = 0
            base = 0
            altu = 0
            esp = 0
            tipo = 0
            valor = 0
            link1 = ""
            link2 = ""
            link3 = ""

            ' The connection is opened only when it is closed, which avoids an error if it is
            ' already open.
            If conexão.State = ConnectionState.Closed Then
                conexão.Open()
            End If
            ' The code is trimmed on both sides but not lowercased, unlike Config, so case
            ' matching depends on the database collation.
            Dim s As String = "SELECT * FROM Materiais WHERE LTRIM(RTRIM(Codigo))=@codigo"

            Dim dr As SqlDataReader
            Dim cmd As SqlCommand = conexão.CreateCommand
            cmd.CommandText = s
            cmd.Parameters.AddWithValue("@codigo", Trim(codigo))
            dr = cmd.ExecuteReader()
            If dr.Read Then
                descri = If(IsDBNull(dr(1)), "", Trim(CType(dr(1), String)))
                ' The stored file name is joined to filetex directly, so the result is a full path
                ' only if the stored value brings its own separator.
                texmat = If(IsDBNull(dr(14)), "", filetex & Trim(CType(dr(14), String)))

                ' Numbers are read as text and converted implicitly, so a non-numeric value raises
                ' a cast error that the catch below does not handle.
                clr = If(IsDBNull(dr(21)), 0, Trim(CType(dr(21), String)))

                refr = If(IsDBNull(dr(26)), 0, Trim(CType(dr(26), String)))
                refl = If(IsDBNull(dr(27)), 0, Trim(CType(dr(27), String)))
                opac = If(IsDBNull(dr(28)), 0, Trim(CType(dr(28), String)))
                dwg = If(IsDBNull(dr(33)), "", Trim(CType(dr(33), String)))
                tipo = If(IsDBNull(dr(4)), 0, Trim(CType(dr(4), String)))
                valor = If(IsDBNull(dr(5)), 0, Trim(CType(dr(5), String)))
                base = If(IsDBNull(dr(10)), 0, Trim(CType(dr(10), String)))
                altu = If(IsDBNull(dr(11)), 0, Trim(CType(dr(11), String)))
                esp = If(IsDBNull(dr(12)), 0, Trim(CType(dr(12), String)))
                link1 = If(IsDBNull(dr(64)), "", Trim(CType(dr(64), String)))
                link2 = If(IsDBNull(dr(65)), "", Trim(CType(dr(65), String)))
                link3 = If(IsDBNull(dr(66)), "", Trim(CType(dr(66), String)))

                '============================================================================================

                If (IsDBNull(dr(37)) = False) Then
                    aa = CType(Trim(CType(dr(37), String)), Single)
                End If
                If (IsDBNull(dr(38)) = False) Then
                    bb = CType(Trim(CType(dr(38), String)), Single)
                End If
                If (IsDBNull(dr(39)) = False) Then
                    cc = CType(Trim(CType(dr(39), String)), Single)
                End If
                If (IsDBNull(dr(40)) = False) Then
                    dd = CType(Trim(CType(dr(40), String)), Single)
                End If
                If (IsDBNull(dr(41)) = False) Then
                    ee = CType(Trim(CType(dr(41), String)), Single)
                End If
                If (IsDBNull(dr(42)) = False) Then
                    ff = CType(Trim(CType(dr(42), String)), Single)
                End If
                If (IsDBNull(dr(43)) = False) Then
                    gg = CType(Trim(CType(dr(43), String)), Single)
                End If
                If (IsDBNull(dr(44)) = False) Then
                    hh = CType(Trim(CType(dr(44), String)), Single)
                End If
                If (IsDBNull(dr(45)) = False) Then
                    ii = CType(Trim(CType(dr(45), String)), Single)
                End If
                If (IsDBNull(dr(46)) = False) Then
                    jj = CType(Trim(CType(dr(46), String)), Single)
                End If
                If (IsDBNull(dr(47)) = False) Then
                    kk = CType(Trim(CType(dr(47), String)), Single)
                End If
                If (IsDBNull(dr(48)) = False) Then
                    ll = CType(Trim(CType(dr(48), String)), Single)
                End If
                If (IsDBNull(dr(49)) = False) Then
                    mm = CType(Trim(CType(dr(49), String)), Single)
                End If
                If (IsDBNull(dr(50)) = False) Then
                    nn = CType(Trim(CType(dr(50), String)), Single)
                End If
                If (IsDBNull(dr(51)) = False) Then
                    oo = CType(Trim(CType(dr(51), String)), Single)
                End If
                If (IsDBNull(dr(52)) = False) Then
                    pp = CType(Trim(CType(dr(52), String)), Single)
                End If
                If (IsDBNull(dr(53)) = False) Then
                    qq = CType(Trim(CType(dr(53), String)), Single)
                End If
                If (IsDBNull(dr(54)) = False) Then
                    rr = CType(Trim(CType(dr(54), String)), Single)
                End If
                If (IsDBNull(dr(55)) = False) Then
                    ss = CType(Trim(CType(dr(55), String)), Single)
                End If
                If (IsDBNull(dr(56)) = False) Then
                    tt = CType(Trim(CType(dr(56), String)), Single)
                End If
                If (IsDBNull(dr(57)) = False) Then
                    uu = CType(Trim(CType(dr(57), String)), Single)
                End If
                If (IsDBNull(dr(58)) = False) Then
                    vv = CType(Trim(CType(dr(58), String)), Single)
                End If
                If (IsDBNull(dr(59)) = False) Then
                    ww = CType(Trim(CType(dr(59), String)), Single)
                End If
                If (IsDBNull(dr(60)) = False) Then
                    xx = CType(Trim(CType(dr(60), String)), Single)
                End If
                If (IsDBNull(dr(61)) = False) Then
                    yy = CType(Trim(CType(dr(61), String)), Single)
                End If
                If (IsDBNull(dr(62)) = False) Then
                    zz = CType(Trim(CType(dr(62), String)), Single)
                End If

                ' Reached only after every column read succeeded.
                rw = True
            End If
            conexão.Close()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            descri = ""
            texmat = ""
            dwg = ""
            clr = 0
            refr = 0
            refl = 0
            opac = 0
            conexão.Close()
        End Try
        Return rw
    End Function
    ''' <summary>
    ''' Returns column col of the matching Materiais row as text. It gives "0" when there is no row,
    ''' the value is null, or an AutoCAD runtime exception occurs.
    ''' </summary>
    Function GetPropMat(ByVal codigo As String, ByVal col As Integer) As String
        Dim rw As String = "0"
        Try
            If conexão.State = ConnectionState.Closed Then
                conexão.Open()
            End If
            Dim s As String = "SELECT * FROM Materiais WHERE LTRIM(RTRIM(Codigo))=@codigo"
            Dim dr As SqlDataReader
            Dim cmd As SqlCommand = conexão.CreateCommand
            cmd.CommandText = s
            cmd.Parameters.AddWithValue("@codigo", LTrim(RTrim(codigo)))
            dr = cmd.ExecuteReader()
            If dr.Read Then
                If IsDBNull(dr(col)) = False Then
                    rw = CStr(dr(col))
                End If
            End If
            conexão.Close()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            conexão.Close()
        End Try
        Return rw
    End Function
    ''' <summary>
    ''' Moves a point in the XY plane by dDist along the angle dAng in radians and keeps Z. For
    ''' example, (0,0,5) with π/2 and 10 gives about (0,10,5).
    ''' </summary>
    Function PolarPoints(ByVal pPt As Point3d, ByVal dAng As Double, ByVal dDist As Double)
        Return New Point3d(pPt.X + dDist * Math.Cos(dAng),
                       pPt.Y + dDist * Math.Sin(dAng),
                       pPt.Z)
    End Function

    ''' <summary>
    ''' Finds the lowercased type of a part code by substring match against ListaCodigoTipo and
    ''' falls back to "inf" for an empty code, no match or any error.
    ''' </summary>
    Function GetTipoMovel(ByVal codigo As String) As String
        Dim cod As String = codigo
        If cod = "" Then
            GetTipoMovel = "inf"
            Exit Function
        End If

        Dim Tipo As String = "inf"
        Try
            ' The first entry whose code appears anywhere inside the lowercased part code wins, so
            ' list order matters. Only the part code is lowercased, so table codes must be
            ' lowercase to match. For example, "ABC12" becomes "abc12", which an entry "abc"
            ' matches.
            Dim mCod As CodigoTipo = ListaCodigoTipo.Find(Function(c) LCase(cod).Contains(c.Codigo))
            If IsNothing(mCod) = False Then
                Tipo = mCod.Tipo
            End If
            GetTipoMovel = LCase(Tipo)
        Catch ex As Exception
            conexão.Close()
            GetTipoMovel = "inf"
        End Try
    End Function

    ''' <summary>
    ''' Filled by PopCodigoTipo and read by GetTipoMovel.
    ''' </summary>
    Public ListaCodigoTipo As List(Of CodigoTipo)
    ''' <summary>
    ''' Rebuilds ListaCodigoTipo from the CodigoTipo table, using columns 0 to 2 as code, type and
    ''' description.
    ''' </summary>
    Function PopCodigoTipo()
        ListaCodigoTipo = New List(Of CodigoTipo)
        Try
            If conexão.State = ConnectionState.Closed Then
                conexão.Open()
            End If
            Dim s As String = "SELECT * FROM [CodigoTipo] "
            Dim dr As SqlDataReader
            Dim cmd As SqlCommand = conexão.CreateCommand
            cmd.CommandText = s
            dr = cmd.ExecuteReader()
            Do While dr.Read
                Dim mCodigoTipo As New CodigoTipo
                ' A null in any of these columns raises an exception that ends the loop, leaving
                ' only the rows read so far in the list.
                mCodigoTipo.Codigo = Trim(dr(0))
                mCodigoTipo.Tipo = Trim(dr(1))
                mCodigoTipo.Descricao = Trim(dr(2))
                ListaCodigoTipo.Add(mCodigoTipo)
            Loop
            conexão.Close()
        Catch ex As Exception
            conexão.Close()
        End Try
    End Function
    ''' <summary>
    ''' Loads the whole Usuarios table into a DataSet table named "Usuarios". The adapter opens and
    ''' closes the connection itself if it is closed.
    ''' </summary>
    Function UsuariosDS() As DataSet
        Dim ds As New DataSet
        Dim S As String = "SELECT * FROM Usuarios"
        Dim cmd As New SqlCommand(S, conexão)
        Dim DT As New SqlDataAdapter(cmd)
        DT.Fill(ds, "Usuarios")
        UsuariosDS = ds
    End Function
    ''' <summary>
    ''' Reads an AutoLISP symbol from the active document and returns Nothing when AutoCAD raises an
    ''' error.
    ''' </summary>
    Function ObterVar(ByVal Variavel As String) As String
        Dim Documento As Document
        Dim Editor As Editor
        Documento = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Editor = Documento.Editor
        Dim s As String
        Try
            s = CStr(Editor.Document.GetLispSymbol(Variavel))
            ObterVar = s
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ObterVar = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Decides whether the current user may use a feature. allow = True accepts any logged-in user,
    ''' while otherwise the user's level must be "0", which the messages treat as administrator.
    ''' </summary>
    Function GetUser(Optional ByVal allow As Boolean = False) As Boolean
        Dim Rw As Boolean = False
        ' An unset symbol comes back as Nothing, and Nothing equals "" in VB string comparison, so
        ' a missing mUser counts as not logged in.
        If IsDBNull(ObterVar("mUser")) = True Or ObterVar("mUser") = "" Then

            ' When the Usuarios table has no rows at all, access is granted without a login.
            If UsuariosDS.Tables("Usuarios").Rows.Count > 0 Then
                Dim frm As New Login.FrmLogin(doc, conexão)
                If frm.ShowDialog = DialogResult.OK Then
                    ' After the dialog returns OK, mUser is read again and its level is checked.
                    If Trim(VerificaUser(ObterVar("mUser"))) = "0" Or allow = True Then
                        Rw = True
                    Else
                        MsgBox("Para acessar este recurso é necessário entrar como Administrador! ", MsgBoxStyle.Exclamation, "Atenção!")
                        Rw = False
                    End If
                Else
                    MsgBox("Id de usuário ou senha incorretas. ", MsgBoxStyle.Critical, "Atenção!")
                    Rw = False
                End If
            Else
                Rw = True
            End If
        Else

            ' A user who is already logged in but lacks the level is shown the login dialog to
            ' sign in with another account.
            If Trim(VerificaUser(ObterVar("mUser"))) = "0" Or allow = True Then
                Rw = True
            Else
                MsgBox("Para acessar este recurso é necessário entrar como Administrador! ", MsgBoxStyle.Exclamation, "Atenção!")
                Dim frm As New Login.FrmLogin(doc, conexão)
                If frm.ShowDialog = DialogResult.OK Then
                    If Trim(VerificaUser(ObterVar("mUser"))) = "0" Or allow = True Then
                        Rw = True
                    Else
                        MsgBox("Para acessar este recurso é necessário entrar como Administrador! ", MsgBoxStyle.Exclamation, "Atenção!")
                        Rw = False
                    End If
                Else
                    MsgBox("Id de usuário ou senha incorretas. ", MsgBoxStyle.Critical, "Atenção!")
                    Rw = False
                End If
            End If
        End If
        GetUser = Rw
    End Function
    ''' <summary>
    ''' Returns the third column (index 2) of the first Usuarios row whose Usuario equals nome, or
    ''' Nothing when there is none. A Nothing name is searched as "".
    ''' </summary>
    Function VerificaUser(ByVal nome As String) As String
        Dim Rw As String = Nothing
        Dim dta As New DataSet
        Dim s As String = "SELECT * FROM Usuarios WHERE Usuario=@nome"
        Dim cmd As New SqlCommand(s, conexão)
        cmd.Parameters.AddWithValue("@nome", If(nome, ""))
        Dim da As New SqlDataAdapter(cmd)
        da.Fill(dta, "usuarios")
        If dta.Tables("usuarios").Rows.Count > 0 Then
            ' GetUser compares this value, after trimming, against "0".
            Rw = CStr(dta.Tables("usuarios").Rows(0)(2))
        Else
            Return Rw
        End If
        Return Rw
    End Function

    ''' <summary>
    ''' Caches filled while the editor runs. SetMat adds to ListaMateriais and ListaFitas, so both
    ''' must be created before it is called.
    ''' </summary>
    Public ListaPecas As List(Of Pecas)
    Public ListaMateriais As List(Of Materiais)
    Public ListaFitas As List(Of Fitas)
    ''' <summary>
    ''' Active drawing context. CriaMat writes through db, and the login dialog receives doc.
    ''' </summary>
    Public doc As Document
    Public ed As Editor
    Public db As Database

End Module
