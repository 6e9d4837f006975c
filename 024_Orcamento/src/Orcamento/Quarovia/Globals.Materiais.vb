' Looks up material records by code in the SQL table Materiais, keeps them in the in-memory lists
' ListaMateriais and ListaFitas, and builds AutoCAD render materials. SetMat is the lookup entry
' point: it checks the cache, and on a miss calls GetMaterial, which fills its ByRef outputs from
' the matching row. SetMat then stores the result as a Materiais item and can follow link codes.
' CriaMat is separate: it turns a texture path, a colour and percentage values into a Material in
' MATDICTIONARY, registered with MAIN_TRANS, so both must be open when it is called. All methods
' share the module-level connection conexão and the folder filetex.
Imports System.Data.SqlClient
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application

Imports System.Windows.Forms

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.GraphicsInterface
Imports System.IO

Namespace Orcamento.Quarovia
Partial Module Globals

    ''' <summary>
    ''' Returns True when at least one row matched; if several rows match, the last row's values are
    ''' the ones left in the outputs.
    ''' </summary>
    Public Function GetMaterial(ByVal codigo As String, ByRef descri As String, ByRef texmat As String, ByRef refr As Double, ByRef refl As Double, ByRef opac As Double, ByRef clr As Integer, ByRef base As Double, ByRef altu As Double, ByRef esp As Double, ByRef tipo As Integer, ByRef valor As Double, ByRef link1 As String, ByRef link2 As String, ByRef link3 As String,
                                   ByRef aa As String, ByRef bb As String, ByRef cc As String, ByRef dd As String, ByRef ee As String, ByRef ff As String, ByRef gg As String, ByRef hh As String, ByRef ii As String, ByRef jj As String, ByRef kk As String, ByRef ll As String, ByRef mm As String, ByRef nn As String, ByRef oo As String, ByRef pp As String, ByRef qq As String, ByRef rr As String, ByRef ss As String, ByRef tt As String, ByRef uu As String, ByRef vv As String, ByRef ww As String, ByRef xx As String, ByRef yy As String, ByRef zz As String) As Boolean
        ' Stays False on zero rows or on an exception raised before any row was read.
        Dim retorno As Boolean = False
        Try
            ' The scalar outputs are reset so a failed lookup does not return the caller's old
            ' values; aa to zz are not reset and keep whatever the caller passed in.
            descri = Nothing
            texmat = Nothing
            clr = 0
            refr = 0.0#
            refl = 0.0#
            opac = 0.0#
            base = 0.0#
            altu = 0.0#
            esp = 0
            tipo = 0
            valor = 0.0#
            link1 = ""
            link2 = ""
            link3 = ""

            ' Both sides of the match are trimmed and lowercased, so " ABC " finds a row stored as
            ' "abc".
            Dim sqlText As String = "SELECT * FROM Materiais " &
            "WHERE LOWER(LTRIM(RTRIM(Codigo))) = @codigo "
            Dim ds = New DataSet()
            Using cmd = New SqlCommand(sqlText, conexão)
                cmd.Parameters.AddWithValue("@codigo", LCase(LTrim(RTrim(codigo))))
                Using dataAdapter = New SqlDataAdapter(cmd)
                    dataAdapter.Fill(ds, "Materiais")
                End Using
            End Using
            ' Columns are read by position, so the code depends on the column order of Materiais;
            ' a NULL becomes "" or 0.
            For Each linha As DataRow In ds.Tables("Materiais").Rows
                descri = If(IsDBNull(linha.Item(1)), "", Trim(linha.Item(1)))
                ' The texture name is appended to the folder filetex after one "\".
                texmat = If(IsDBNull(linha.Item(14)), "", filetex.TrimEnd("\"c) & "\" & Trim(linha.Item(14)))
                ' Trim returns text that VB converts implicitly to the numeric output; non-numeric
                ' text throws and jumps to the Catch block.
                clr = If(IsDBNull(linha.Item(21)), 0, Trim(linha.Item(21)))
                refr = If(IsDBNull(linha.Item(26)), 0, Trim(linha.Item(26)))
                refl = If(IsDBNull(linha.Item(27)), 0, Trim(linha.Item(27)))
                opac = If(IsDBNull(linha.Item(28)), 0, Trim(linha.Item(28)))
                tipo = If(IsDBNull(linha.Item(4)), 0, Trim(linha.Item(4)))
                valor = If(IsDBNull(linha.Item(5)), 0, Trim(linha.Item(5)))
                base = If(IsDBNull(linha.Item(10)), 0, Trim(linha.Item(10)))
                altu = If(IsDBNull(linha.Item(11)), 0, Trim(linha.Item(11)))
                esp = If(IsDBNull(linha.Item(12)), 0, Trim(linha.Item(12)))
                link1 = If(IsDBNull(linha.Item(64)), "", Trim(linha.Item(64)))
                link2 = If(IsDBNull(linha.Item(65)), "", Trim(linha.Item(65)))
                link3 = If(IsDBNull(linha.Item(66)), "", Trim(linha.Item(66)))
                ' A NULL column leaves the caller's value untouched instead of setting "" or 0.
                If Not IsDBNull(linha.Item(37)) Then
                    aa = Trim(linha.Item(37))
                End If
                If Not IsDBNull(linha.Item(38)) Then
                    bb = Trim(linha.Item(38))
                End If
                If Not IsDBNull(linha.Item(39)) Then
                    cc = Trim(linha.Item(39))
                End If
                If Not IsDBNull(linha.Item(40)) Then
                    dd = Trim(linha.Item(40))
                End If
                If Not IsDBNull(linha.Item(41)) Then
                    ee = Trim(linha.Item(41))
                End If
                If Not IsDBNull(linha.Item(42)) Then
                    ff = Trim(linha.Item(42))
                End If
                If Not IsDBNull(linha.Item(43)) Then
                    gg = Trim(linha.Item(43))
                End If
                If Not IsDBNull(linha.Item(44)) Then
                    hh = Trim(linha.Item(44))
                End If
                If Not IsDBNull(linha.Item(45)) Then
                    ii = Trim(linha.Item(45))
                End If
                If Not IsDBNull(linha.Item(46)) Then
                    jj = Trim(linha.Item(46))
                End If
                If Not IsDBNull(linha.Item(47)) Then
                    kk = Trim(linha.Item(47))
                End If
                If Not IsDBNull(linha.Item(48)) Then
                    ll = Trim(linha.Item(48))
                End If
                If Not IsDBNull(linha.Item(49)) Then
                    mm = Trim(linha.Item(49))
                End If
                If Not IsDBNull(linha.Item(50)) Then
                    nn = Trim(linha.Item(50))
                End If
                If Not IsDBNull(linha.Item(51)) Then
                    oo = Trim(linha.Item(51))
                End If
                If Not IsDBNull(linha.Item(52)) Then
                    pp = Trim(linha.Item(52))
                End If
                If Not IsDBNull(linha.Item(53)) Then
                    qq = Trim(linha.Item(53))
                End If
                If Not IsDBNull(linha.Item(54)) Then
                    rr = Trim(linha.Item(54))
                End If
                If Not IsDBNull(linha.Item(55)) Then
                    ss = Trim(linha.Item(55))
                End If
                If Not IsDBNull(linha.Item(56)) Then
                    tt = Trim(linha.Item(56))
                End If
                If Not IsDBNull(linha.Item(57)) Then
                    uu = Trim(linha.Item(57))
                End If
                If Not IsDBNull(linha.Item(58)) Then
                    vv = Trim(linha.Item(58))
                End If
                If Not IsDBNull(linha.Item(59)) Then
                    ww = Trim(linha.Item(59))
                End If
                If Not IsDBNull(linha.Item(60)) Then
                    xx = Trim(linha.Item(60))
                End If
                If Not IsDBNull(linha.Item(61)) Then
                    yy = Trim(linha.Item(61))
                End If
                If Not IsDBNull(linha.Item(62)) Then
                    zz = Trim(linha.Item(62))
                End If

                retorno = True
            Next
        Catch ex As System.Exception
            ' On failure only the description, texture and the three optical values get fallback
            ' values; the size, type, value and link outputs keep what was set before the error.
            descri = "..."
            texmat = mdfcru
            clr = 0
            refr = 0.0#
            refl = 0.0#
            opac = 0.0#
        End Try
        Return retorno
    End Function
    ''' <summary>
    ''' Creates a render material named by the trimmed nomat, unless the dictionary already holds
    ''' that exact key; refr, refl and opac are percentages from 0 to 100.
    ''' </summary>
    Public Sub CriaMat(nomat As String, ByVal texmat As String, ByVal color As Integer, ByVal refr As Single, ByVal refl As Single, ByVal opac As Single, Optional rota As Boolean = False)
        Try
            ' The key comparison is case-sensitive, so "Oak" and "oak" would produce two
            ' materials.
            For Each entry As DBDictionaryEntry In MATDICTIONARY
                If entry.Key = Trim(nomat) Then
                    Return
                End If
            Next
            Dim matnam As String = Trim(nomat)
            Dim mat As New Material : mat.Name = matnam

            ' With rota the 0.01 factor moves off the diagonal of the mapping matrix, so the
            ' texture's u and v axes are swapped.
            Dim fx As Double = If(rota, 0, 0.01)
            Dim fy As Double = If(rota, 0.01, 0)
            Dim utr As Matrix3d = New Matrix3d(New Double() {fx, fy, 0, 0,
                                          fy, fx, 0, 0,
                                          0, 0, 10, 0,
                                            0, 0, 0, 0.1})
            Dim mapp As New Mapper(Projection.Box, Tiling.Tile,
                                   Tiling.Tile, AutoTransform.None, utr)
            ' Only the RGB bytes of the ARGB integer are used; for example 16711680 gives R=255,
            ' G=0, B=0, and the alpha byte is ignored.
            Dim c As System.Drawing.Color = System.Drawing.Color.FromArgb(color)
            Dim mc As New MaterialColor(Method.Override, 1, New EntityColor(c.R, c.G, c.B))

            Dim mm As MaterialMap
            ' A missing file, including the "" that GetMaterial returns for a NULL texture column,
            ' gives a diffuse map with no image, so only the colour shows.
            If File.Exists(texmat) Then
                Dim ift As New ImageFileTexture
                ift.SourceFileName = texmat
                mm = New MaterialMap(Source.File, ift, 1, mapp)
            Else
                mm = New MaterialMap(Source.Scene, Nothing, 1, mapp)
            End If

            Dim diff As New MaterialDiffuseComponent(mc, mm)
            mat.Diffuse = diff

            ' The reflection map carries no image and is reused below as the refraction map.
            Dim reflec As New MaterialMap(Source.Scene, Nothing, 1, mapp)
            ' Gloss is the percentage scaled to 0..1, so refr = 50 gives 0.5; the diffuse map and
            ' colour are reused for the specular component.
            Dim specul As New MaterialSpecularComponent(mc, mm, refr / 100)
            mat.Reflection = reflec
            mat.Reflectivity = refl / 100
            mat.Specular = specul

            ' An opac of 0 or less leaves the material's default opacity unchanged; opac = 30
            ' gives an opacity of 0.7.
            If opac > 0 Then
                Dim o As New MaterialMap(Source.Scene, Nothing, 1, mapp)
                Dim opa = New MaterialOpacityComponent(1 - (opac / 100), o)
                mat.Opacity = opa
            End If
            Dim Refrac As New MaterialRefractionComponent(1, reflec)

            mat.Refraction = Refrac
            mat.Mode = Autodesk.AutoCAD.GraphicsInterface.Mode.Advanced
            mat.IlluminationModel = Autodesk.AutoCAD.GraphicsInterface.IlluminationModel.BlinnShader
            ' SetAt adds the material to the database through the dictionary, and only after that
            ' can the transaction take it as a new object; AutoCAD needs the dictionary open for
            ' write.
            MATDICTIONARY.SetAt(matnam, mat)
            MAIN_TRANS.AddNewlyCreatedDBObject(mat, True)
        Catch ex As System.Exception
            ' Errors are shown to the user and not rethrown, so the caller cannot tell whether the
            ' material was created.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the code is already cached or was found in the database, and False for an
    ''' empty or unknown code; it does not create a render material.
    ''' </summary>
    Public Function SetMat(ByVal Codigo As String, Optional Aplicar As Boolean = False) As Boolean
        Dim ret As Boolean
        Dim mate As Materiais = Nothing
        ' In VB a Nothing string equals "", so a null code also returns False.
        If Codigo = "" Then ' Verifica se existe código
            ret = False
        Else 'Existe
            If ListaMateriais.Count > 0 Then 'Procura na lista geral de materiais se este código já foi declarado
                ' This cache match is exact and case-sensitive, while GetMaterial matches trimmed
                ' and lowercase text, so "abc" and "ABC" each go to the database and are each
                ' added to the list.
                mate = ListaMateriais.Find(Function(p) p.Codigo = Codigo)
            End If
            If IsNothing(mate) Then 'Se for nulo vai procurar os dados do material na fonte de dados
                Dim mdescri, mtexture As String
                Dim mlink1 As String = "", mlink2 As String = "", mlink3 As String = ""
                ' These Single and Integer locals receive the Double and Integer outputs of
                ' GetMaterial by copy and conversion when the call returns.
                Dim mbase, maltu, mespes As Single
                Dim mtipo, mcor As Integer
                Dim mrefr, mrefl, mopac As Single
                Dim mvalor As Single

                Dim aa, bb, cc, dd, ee, ff, gg, hh, ii, jj, kk, ll, mm, nn, oo, pp, qq, rr, ss, tt, uu, vv, ww, xx, yy, zz As Single

                ' The aa to zz variables are Single but the parameters are ByRef String, so VB
                ' converts each value back on return; those text columns must hold numbers.
                Dim ret2 As Boolean = GetMaterial(Codigo, mdescri, mtexture, mrefr, mrefl, mopac, mcor, mbase, maltu, mespes, mtipo, mvalor, mlink1, mlink2, mlink3, aa, bb, cc, dd, ee, ff, gg, hh, ii, jj, kk, ll, mm, nn, oo, pp, qq, rr, ss, tt, uu, vv, ww, xx, yy, zz)
                ' When ret2 is False nothing is cached, so later calls with the same code query
                ' the database again.
                If ret2 Then 'Material existe
                    Dim m As New Materiais
                    m.Codigo = Codigo
                    m.Descricao = mdescri
                    m.Base = mbase
                    m.Altura = maltu
                    m.Espessura = mespes
                    m.Tipo = mtipo
                    m.Textura = mtexture
                    m.Cor = mcor
                    m.Glossness = mrefr
                    m.Reflectivity = mrefl
                    m.Transparecy = mopac
                    m.Valor = mvalor
                    m.Link1 = mlink1
                    m.Link2 = mlink2
                    m.Link3 = mlink3

                    m.aa = aa
                    m.bb = bb

                    m.cc = cc
                    m.dd = dd

                    m.ee = ee
                    m.ff = ff

                    m.gg = gg
                    m.hh = hh

                    m.ii = ii
                    m.jj = jj

                    m.kk = kk
                    m.ll = ll

                    m.mm = mm
                    m.nn = nn

                    m.oo = oo
                    m.pp = pp

                    m.qq = qq
                    m.rr = rr

                    m.ss = ss
                    m.tt = tt

                    m.uu = uu
                    m.vv = vv

                    m.ww = ww
                    m.xx = xx

                    m.yy = yy
                    m.zz = zz

                    ListaMateriais.Add(m)
                    ' Codes of type 3 are also listed once each in ListaFitas, with the same
                    ' description.
                    If mtipo = 3 Then 'Para aplicar fitas de borda se for fita 
                        If IsNothing(ListaFitas.Find(Function(p) p.Codigo = Codigo)) Then
                            Dim f As New Fitas
                            f.Codigo = Codigo
                            f.Descicao = mdescri
                            ListaFitas.Add(f)
                        End If
                    End If
                    ' Linked codes are loaded with Aplicar at its default False, so links are
                    ' followed only one level deep; link3 is stored but never loaded here.
                    If Aplicar Then 'Vai carregar também os materiais ligados
                        If Trim(mlink1) <> "" Then
                            SetMat(mlink1)
                        End If
                        If Trim(mlink2) <> "" Then
                            SetMat(mlink2)
                        End If
                    End If

                    ret = True
                Else
                    ret = False
                End If
            Else
                ' A cached code returns True without reading the database, so changes made to the
                ' table later are not seen.
                ret = True
            End If

        End If
        Return ret
    End Function
End Module
End Namespace
