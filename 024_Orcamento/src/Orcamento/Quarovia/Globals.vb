' Module-wide fields and helper routines for an AutoCAD add-in. The fields hold state that any
' routine can read or change between calls: a database connection, cached lists, document handles,
' drawing values, XData templates and many numeric options. CodigoTipoDS and PortasDS fill a
' DataSet through the shared conexão. GetExtents and FindInsertTransformationInfo_Method work on
' block references through the shared ed and db. GetModulo searches ListaCodigoTipo. Because
' everything is shared, conexão, ed, db and ListaCodigoTipo must be assigned before the routines
' that use them run, and values a routine leaves behind are seen by later calls.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports System.Data
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.Windows

Namespace Orcamento.Quarovia
Partial Module Globals

    ''' <summary>
    ''' Both DataSet loaders use this connection, so it must be assigned before either is called.
    ''' Neither loader opens or closes it; SqlDataAdapter.Fill opens a closed connection itself and
    ''' closes it again afterwards.
    ''' </summary>
    Public conexão As SqlConnection
    ''' <summary>
    ''' Reads every row and column of CodigoTipo into a new DataSet under a table of the same name,
    ''' so callers reach the rows through ds.Tables("CodigoTipo").
    ''' </summary>
    Public Function CodigoTipoDS() As DataSet
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim sqlVar As String = "SELECT * FROM CodigoTipo"

        Dim com As SqlCommand = New SqlCommand(sqlVar, conexão)

        da = New SqlDataAdapter(com)
        ds = New DataSet
        da.Fill(ds, "CodigoTipo")
        Return ds
    End Function

    ''' <summary>
    ''' Same pattern as CodigoTipoDS, reading Portas into a DataSet table named "Portas".
    ''' </summary>
    Public Function PortasDS() As DataSet
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim sqlVar As String = "SELECT * FROM Portas"

        Dim com As SqlCommand = New SqlCommand(sqlVar, conexão)

        da = New SqlDataAdapter(com)
        ds = New DataSet
        da.Fill(ds, "Portas")
        Return ds
    End Function

    ''' <summary>
    ''' Each shared list is Nothing until assigned. GetModulo searches ListaCodigoTipo, so that list
    ''' must be filled before GetModulo is called.
    ''' </summary>
    Public ListaCodigoTipo As List(Of CodigoTipo)

    Public ListaModulos As List(Of Modulos)
    Public ListaEstrutura As List(Of Estruturas)
    Public ListaFrentes As List(Of Frentes)
    Public ListaMateriais As List(Of Materiais)
    Public ListaFitas As List(Of Fitas)
    Public ListaTiposPortas As List(Of TiposPortas)

    Public confTampos As Integer

    ''' <summary>
    ''' A field initialised with Nothing takes its type's default. Integer, Double and Single fields
    ''' start at 0, while String fields start as Nothing rather than an empty string, which matters
    ''' to code that calls string methods on them.
    ''' </summary>
    Public nnn As String = Nothing

    Public tipopta As Integer = Nothing

    Public count As Integer = Nothing

    ''' <summary>
    ''' All four names are declared as String arrays and stay Nothing until they are sized.
    ''' </summary>
    Public contlista(), contlista2(), contlista3(), contlayer() As String

    Public tipopeca As Integer = Nothing

    Public pWidth As Double = Nothing

    Public pHeight As Double = Nothing

    Public Esp As Double = Nothing

    Public CodPeca As String = String.Empty

    Public Modulo As String = String.Empty

    Public CPorta As String = String.Empty

    Public Peca As String = String.Empty

    Public Parte As String = String.Empty

    Public Movel As String = String.Empty

    Public handid As String = String.Empty

    Public blknome As String = String.Empty

    Public blklayer As String = String.Empty

    Public blkespe As String = String.Empty

    Public pGroupAtual As String = Nothing

    Public tipomovel As String = Nothing

    Public nvalxdata As String = String.Empty

    Public La As String = String.Empty

    Public Al As String = String.Empty

    Public Pr As String = String.Empty

    Public Rt As String = String.Empty

    ''' <summary>
    ''' These are XData templates written as DXF group-code text. Code 1001 carries the registered
    ''' application name, 1002 "{" opens a control group and 1070 is a 16-bit integer (4 here). Each
    ''' string stops right after "(1000,", so a string value and a closing parenthesis must be
    ''' appended to complete it.
    ''' </summary>
    Public Const XDOMUS As String = "(1001,DOMUS)(1000,"
    Public Const XDOMUSF As String = "(1001,DOMUS)(1002,{)(1000,"
    Public Const XDOMUSF2 As String = "(1001,DOMUS)(1002,{)(1070,4)(1000,"
    Public Const XDOMUS_ORCA_NOME As String = "(1001,DOMUS_ORCA_NOME)(1000,"
    Public Const XTIPOAJU As String = "(1001,tipoaju)(1000,"
    Public Const XFERRAGENS As String = "(1001,FERRAGENS)(1000,"
    Public Const XCORR As String = "(1001,CORR)(1000,"
    Public Const XDOBR As String = "(1001,DOBR)(1000,"
    Public Const XLOCK As String = "(1001,LOCK)(1000,"

    Public XdataAju As String
    Public XdataString As String
    Public XdataCorr As String
    Public XdataFerr As String
    Public XdataDobr As String
    Public XdataLock As String

    Public flagAju As Boolean = False
    Public flagPorta As Boolean = False
    Public flagCorr As Boolean = False
    Public flagFerr As Boolean = False
    Public FlagMsgErro As Boolean = False

    Public flagGroup As Boolean = False
    Public flagMsg As Boolean = False

    Public mEsc As Boolean = False

    Public Ch As String
    Public Borda As String
    Public F1 As String
    Public F2 As String
    Public F3 As String
    Public F4 As String
    Public Fin As String
    Public Fex As String
    Public Tabela As String
    Public DescriPeca As String
    Public travessa As String
    Public pux As String
    Public pospux As String
    Public qtdtravess As String
    Public outros As String
    Public StrFerragens As String = String.Empty
    Public Borda2 As Integer
    Public RevBordas As Integer
    Public flagMat As Integer
    Public flagUsi As Boolean = False
    Public rota As Integer

    ''' <summary>
    ''' GetExtents and FindInsertTransformationInfo_Method use ed and db directly, so both must
    ''' refer to the active document's editor and database before those routines run.
    ''' </summary>
    Public doc As Document
    Public ed As Editor
    Public db As Database
    Public rb As ResultBuffer
    Public rb0 As ResultBuffer
    Public rb1 As ResultBuffer
    Public rb2 As ResultBuffer
    Public rb3 As ResultBuffer
    Public blkref As BlockReference
    Public blkrefnovo As BlockReference
    Public attCol As AttributeCollection
    Public attid As ObjectId
    Public Solido As Solid3d

    Public flagAttribNome As Boolean = False
    Public flagAttribCodigo As Boolean = False
    Public flagAttribLarg As Boolean = False
    Public flagAttribProf As Boolean = False
    Public flagAttribAltu As Boolean = False
    Public bName As String
    Public idHand As String
    Public idlayer As String
    Public PecaOriginal() As String
    Public gr As String
    Public grDescri As String
    Public modDescri As String
    Public contFerragens() As String
    Public nproj As String = ""
    Public Largura As Double
    Public Profundidade As Double
    Public Espessura As Double

    Public maxPt As Point3d
    Public maxX As Double
    Public maxY As Double
    Public maxZ As Double

    Public minPt As Point3d
    Public minX As Double
    Public minY As Double
    Public minZ As Double

    Public NewPt As Point3d

    Public grp As Group
    Public pGroup As Group
    Public GrEcs As Matrix3d
    Public ModuloAtual As Modulos

    Public GRDICTIONARY As DBDictionary
    Public MATDICTIONARY As DBDictionary
    Public MODEL_SPACE As BlockTableRecord
    Public MAIN_BT As BlockTable
    Public MAIN_TRANS As Transaction

    ''' <summary>
    ''' These paths are built once, when the module initialises. mpath is the folder the assembly
    ''' runs from plus a trailing backslash, and xres and mdfcru are built from it; dirtex copies
    ''' filetex at the same moment. Later changes to mpath or filetex therefore do not reach the
    ''' derived fields.
    ''' </summary>
    Public filetex As String = "C:\DomusCADTexturas"
    Public mpath As String = My.Application.Info.DirectoryPath & "\"

    Public xres As String = mpath & "xres\"
    Public mdfcru As String = mpath & "mdf_cru.jpg"
    Public OpCorr As Boolean = False

    Public multiSelect As Boolean = False

    ''' <summary>
    ''' Targets a local SQL Server instance with Windows integrated security and names a database
    ''' file as the catalog.
    ''' </summary>
    Public ConnString As String = "Data Source=(local); Initial Catalog=c:\Orcamento\Orcamento.mdf;Integrated Security=True"
    Public none As String = "Nenhum"
    Public logo As String = ""
    Public dirtex As String = filetex
    Public nomeemp As String = ""
    Public endemp As String = ""
    Public numero As String = ""
    Public municipio As String = ""
    Public uf As String = ""
    Public cepemp As String = ""
    Public telemp As String = ""
    Public emailemp As String = ""
    Public cabecalho As String = ""
    Public obs As String = ""

    ''' <summary>
    ''' Integer options set to Nothing start at 0. etiqadicqtd and codebardig start at 1 and 8
    ''' instead, and the String options serra, rx, ry, sobramin and cortemin start as "0" through
    ''' CStr(0).
    ''' </summary>
    Public inicortes As Integer = Nothing
    Public fases As Integer = Nothing
    Public serra As String = CStr(0)
    Public rx As String = CStr(0)
    Public ry As String = CStr(0)
    Public refsobras As Integer = Nothing
    Public sobramin As String = CStr(0)
    Public cortemin As String = CStr(0)
    Public uniareas As Integer = Nothing
    Public maqhoriz As Integer = Nothing
    Public impcolor As Integer = Nothing
    Public incluilista As Integer = Nothing
    Public etiqadicqtd As Integer = 1
    Public codebardig As Integer = 8
    Public preenchersob As Integer = Nothing
    Public estiloborda As Integer = Nothing
    Public printlocal As Integer = Nothing
    Public printsobras As Integer = Nothing
    Public etiqadic As Integer = Nothing
    Public sombrearplano As Integer = Nothing

    Public Markup As Single = Nothing
    Public imposto As Single = Nothing
    Public montagem As Single = Nothing
    Public maodeobra As Single = Nothing
    Public comissao As Single = Nothing
    Public adicional As Single = Nothing
    Public desconto As Single = Nothing
    Public numseq As Integer = Nothing
    Public iniciais As String = ""
    Public frete As Single = Nothing
    Public qtdfretes As Integer = Nothing
    Public precochapas As Integer = Nothing
    Public ocultarpreco As Integer = Nothing
    Public codigo2 As Integer = Nothing
    Public embalagem As Single = Nothing
    Public custom2 As Single = Nothing
    Public custohora As Single = Nothing
    Public tipocalc As Integer = Nothing
    Public cobrarscorte As Integer = Nothing
    Public tiposcorte As Integer = Nothing
    Public cobrarrefilo As Integer = Nothing
    Public cobrarscolagem As Integer = Nothing
    Public somardespcol As Integer = Nothing
    Public tiposcolagem As Integer = Nothing
    Public valorscolagem As Single = Nothing
    Public valorscorte As Single = Nothing
    Public cobrarsusinagem As Integer = Nothing
    Public tiposusinagem As Single = Nothing
    Public valorsusinagem As Single = Nothing
    Public ganhom2 As Single = Nothing
    Public ganhohora As Single = Nothing
    Public tmodulo As Single = Nothing
    Public tm2 As Single = Nothing
    Public tporta As Single = Nothing
    Public tgaveta As Single = Nothing

    Public tipoexp As String = Nothing

    Public CodCorr As String = Nothing
    Public descCorr As String = Nothing
    Public valCorr As Single = Nothing
    Public qtdCorr As Single = Nothing
    Public valTotalCorr As Single = Nothing

    Public limRecPtasEmb As Single = 0.5

    Public ENTIDADE As Entity

    ''' <summary>
    ''' Chooses a coordinate frame from the block references in ids and returns it as a matrix. The
    ''' result is whatever ed.CurrentUserCoordinateSystem holds when the loop ends, so the editor's
    ''' UCS is left changed as a side effect. The routine works in its own transaction, tsGeo. It
    ''' passes over entities that are not block references and blocks named rede. The extents of
    ''' each adopted block are collected in newExt.
    ''' </summary>
    Function GetExtents(ByVal tr As Transaction, ByVal ids As ObjectId(), Optional ByVal gr As String = "") As Matrix3d
        Dim newExt As Extents3d = New Extents3d()
        Dim stc_acq As Matrix3d = Matrix3d.Identity

        Dim novo_ext As Boolean = False
        Dim novo_ext2 As Boolean = False

        Using tsGeo As Transaction = db.TransactionManager.StartTransaction()

            ' Resetting to world coordinates first means that an ids list with no qualifying block
            ' returns the identity matrix.
            ed.CurrentUserCoordinateSystem = Matrix3d.Identity

            ed.Regen()

            ' Each id is opened for write inside tsGeo, and the TryCast skips any id that does not
            ' resolve to an Entity.
            For Each id In ids
                Dim ent As Entity = TryCast(tsGeo.GetObject(id, OpenMode.ForWrite), Entity)

                If ent IsNot Nothing Then
                    If TypeOf ent Is BlockReference Then
                        Dim blk As BlockReference = CType(ent, BlockReference)

                        If Not blk.Name = "rede" Then
                            ' The first qualifying block always sets the frame. The UCS becomes
                            ' its BlockTransform unchanged, so that block's insertion point,
                            ' rotation and scale define the axes that later blocks are compared
                            ' against.
                            If novo_ext = False Then
                                Dim lin As Integer = ent.Ecs.CoordinateSystem3d.Origin.X
                                Dim col As Integer = blk.Rotation
                                Dim base As Double = blk.Position.X - blk.ScaleFactors.X
                                Dim alt As Double = blk.Position.Z
                                stc_acq = blk.BlockTransform
                                ed.CurrentUserCoordinateSystem = stc_acq
                                ed.Regen()
                                newExt.AddExtents(ent.GeometricExtents)
                                novo_ext = True
                            Else
                                If novo_ext2 = False Then
                                    ' A later block whose name contains this digit string takes
                                    ' precedence. Its frame is adopted with an offset and Exit For
                                    ' ends the loop at once, so no id after it is examined.
                                    If blk.Name.Contains("333333333333") Then
                                        Dim lin As Integer = ent.Ecs.CoordinateSystem3d.Origin.X
                                        Dim col As Integer = blk.Rotation
                                        Dim base As Double = blk.Position.X - blk.ScaleFactors.X
                                        Dim alt As Double = blk.Position.Z
                                        stc_acq = blk.BlockTransform
                                        ' PreMultiplyBy applies the displacement after the block
                                        ' transform, which moves the origin by minus the X scale
                                        ' along world X. For example, a block inserted at
                                        ' (1000,0,0) with X scale 600 and no rotation gives a UCS
                                        ' origin at (400,0,0).
                                        ed.CurrentUserCoordinateSystem = stc_acq.PreMultiplyBy(Matrix3d.Displacement(New Vector3d(-blk.ScaleFactors.X, 0, 0)))
                                        ed.Regen()

                                        newExt.AddExtents(ent.GeometricExtents)
                                        novo_ext2 = True
                                        Exit For
                                    End If

                                    ' A block named with base replaces the frame only when its
                                    ' shifted X or its Z is below the current origin; Or means
                                    ' either test alone is enough. With the origin at X 400, a
                                    ' base block at X 300 with X scale 100 gives 200 < 400, so its
                                    ' shifted frame is adopted.
                                    If blk.Name.Contains("base") Then
                                        Dim baz As Boolean = blk.Position.X - blk.ScaleFactors.X < ed.CurrentUserCoordinateSystem.CoordinateSystem3d.Origin.X
                                        Dim alz As Boolean = blk.Position.Z < ed.CurrentUserCoordinateSystem.CoordinateSystem3d.Origin.Z
                                        If baz Or alz Then
                                            Dim lin As Integer = ent.Ecs.CoordinateSystem3d.Origin.X
                                            Dim col As Integer = blk.Rotation
                                            Dim base As Double = blk.Position.X - blk.ScaleFactors.X
                                            Dim alt As Double = blk.Position.Z
                                            stc_acq = blk.BlockTransform
                                            ed.CurrentUserCoordinateSystem = stc_acq.PreMultiplyBy(Matrix3d.Displacement(New Vector3d(-blk.ScaleFactors.X, 0, 0)))
                                            ed.Regen()

                                            newExt.AddExtents(ent.GeometricExtents)
                                        End If
                                    ElseIf blk.Name.Length > 2 Then
                                        ' Other blocks use the same below-the-origin test and the
                                        ' same shift as base blocks, except those whose name
                                        ' starts with np or pux in any letter case. The frame
                                        ' therefore moves to each block that passes the test
                                        ' against the frame current at that moment.
                                        If Not LCase(blk.Name.Substring(0, 2)) = "np" And Not LCase(blk.Name.Substring(0, 3)) = "pux" Then

                                            Dim baz As Boolean = blk.Position.X - blk.ScaleFactors.X < ed.CurrentUserCoordinateSystem.CoordinateSystem3d.Origin.X
                                            Dim alz As Boolean = blk.Position.Z < ed.CurrentUserCoordinateSystem.CoordinateSystem3d.Origin.Z
                                            If baz Or alz Then
                                                Dim lin As Integer = ent.Ecs.CoordinateSystem3d.Origin.X
                                                Dim col As Integer = blk.Rotation
                                                Dim base As Double = blk.Position.X - blk.ScaleFactors.X
                                                Dim alt As Double = blk.Position.Z
                                                stc_acq = blk.BlockTransform
                                                ed.CurrentUserCoordinateSystem = stc_acq.PreMultiplyBy(Matrix3d.Displacement(New Vector3d(-blk.ScaleFactors.X, 0, 0)))
                                                ed.Regen()

                                                newExt.AddExtents(ent.GeometricExtents)
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                        End If
                    Else
                    End If
                End If
            Next

            Dim maxPt As Double = newExt.MaxPoint.X
            Dim minPt As Double = newExt.MinPoint.X
            Dim maxHe As Double = newExt.MaxPoint.Y
            Dim minHe As Double = newExt.MinPoint.Y
            Dim maxDp As Double = newExt.MaxPoint.Z
            Dim minDp As Double = newExt.MinPoint.Z

            ' Committing tsGeo ends the transaction normally instead of letting the Using block
            ' abort it. No entity properties are changed inside it.
            tsGeo.Commit()
        End Using
        ' The matrix is read after tsGeo is disposed. The UCS is editor state rather than a
        ' database object, so it remains readable here.
        Return ed.CurrentUserCoordinateSystem
    End Function


    ''' <summary>
    ''' Prompts for one block reference, then prints its BlockTransform and the insertion point,
    ''' rotation in degrees and X/Y/Z scales recovered from it. The Catch prints any exception,
    ''' including the cast failure when the picked entity is not a block reference.
    ''' </summary>
    Public Sub FindInsertTransformationInfo_Method()
        Try
            Dim per As PromptEntityResult = ed.GetEntity("Select the transformed INSERT: ")
            If per.Status <> PromptStatus.OK Then Return

            Using tr As Transaction = db.TransactionManager.StartTransaction()
                Dim bref As BlockReference = tr.GetObject(per.ObjectId, OpenMode.ForRead)
                Dim m As Matrix3d = bref.BlockTransform

                ed.WriteMessage("BlockTransform matrix: " & Chr(10) & m.ToString() & Chr(10))
                ' Generate the raw data in an array and
                ' extract each vector
                Dim data() As Double = m.ToArray()
                ' Matrix3d.ToArray returns the elements row by row, so xData, yData and zData are
                ' the first three rows and element 3 of each holds the translation.
                Dim xData() As Double = {data(0), data(1), data(2), data(3)}
                Dim yData() As Double = {data(4), data(5), data(6), data(7)}
                Dim zData() As Double = {data(8), data(9), data(10), data(11)}
                Dim pData() As Double = {data(12), data(13), data(14), data(15)}

                ' Insertion point is taken from the translation column
                Dim insPt As New Point3d(xData(3), yData(3), zData(3))
                ' Rotation angle is derived from the x-axis
                Dim rot As Double = Math.Atan2(yData(0), xData(0))
                ' X- and Y- scale factors are derived from
                ' the corresponding axes
                Dim scaleX As Double = xData(0) * Math.Cos(rot) + yData(0) * Math.Sin(rot)
                ' scaleX and scaleY undo the rotation on the transformed X and Y axes. With a 90
                ' degree rotation and uniform scale 2, data(0)=0 and data(4)=2 give rot = pi/2 and
                ' scaleX = 0*0 + 2*1 = 2. data(1) = -2 and data(5) = 0 give scaleY = 0 - (-2)*1 =
                ' 2.
                Dim scaleY As Double = yData(1) * Math.Cos(rot) - xData(1) * Math.Sin(rot)
                ' The Z scale is read straight from the diagonal. That element equals the Z scale
                ' only while the block's XY plane is not tilted.
                Dim scaleZ As Double = zData(2)
                ' Displaying the values
                ed.WriteMessage(String.Format("Insertion: {0}" & Chr(10), insPt))
                ' Because rot comes from Atan2, the printed angle lies above -180 and up to 180
                ' degrees.
                ed.WriteMessage(String.Format("Rotation: {0}" & Chr(10), rot * 180 / Math.PI))
                ed.WriteMessage(String.Format("Scale: ({0},{1},{2})" & Chr(10), scaleX, scaleY, scaleZ))

                ' Not worth updating the drawing, so
                ' just a do-nothing commit
                tr.Commit()
            End Using
        Catch ex As Exception
            ed.WriteMessage(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Normalises a code and looks it up in ListaCodigoTipo. Returns ARMARIO when nothing matches
    ''' or when an error occurs.
    ''' </summary>
    Public Function GetModulo(ByVal codeitem As String) As String

        Dim moduloTipo As String = "ARMARIO"
        Try
            ' LTrim and RTrim strip only spaces, and LCase then lowers the letters, so " Balcao "
            ' becomes "balcao".
            Dim cod As String = LCase(LTrim(RTrim(codeitem)))
            ' Find compares each Descricao with the normalised code using =, which is
            ' case-sensitive under the default binary string comparison. Entries whose Descricao
            ' contains capitals therefore never match, and the first match in list order wins.
            Dim codigoTipoItem As CodigoTipo = ListaCodigoTipo.Find(Function(codigoTipo) codigoTipo.Descricao = cod)
            If Not IsNothing(codigoTipoItem) Then
                ' On a match the returned value is the entry's own Descricao, which equals the
                ' normalised code under a binary comparison.
                moduloTipo = codigoTipoItem.Descricao
            End If
        Catch ex As Exception
            ' If ListaCodigoTipo is still Nothing, the call to Find raises an error. The user sees
            ' this message box and the default ARMARIO is returned.
            MsgBox(ex.Message, vbOKOnly + vbCritical, "Erro")
        End Try

        Return moduloTipo
    End Function

End Module
End Namespace
