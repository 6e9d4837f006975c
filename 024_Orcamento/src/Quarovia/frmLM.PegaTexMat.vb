' Fills the material columns of two form grids from two SQL lookup tables, and builds textured
' AutoCAD render materials. PegaTexMat1 takes a sheet from the DtvChapasEst row dt1 and writes its
' coating, edge-tape and front-edge codes into the DtvEstrutura row dt2. PegaTexMat2 does the same
' from the DtvChapasFre row dt3 into the DtvFrentes row dt4, with four separately checked tapes.
' Each call reloads the Revestimento and Fitas tables through the form's shared "conexão"
' connection. It matches the selected combo text against trimmed column 1 and copies column 0 as
' the code. CriaMat replaces a named material in the active drawing's material dictionary with one
' that uses an image texture under box mapping.
Imports System.Data
Imports System.IO
Imports System.Math
Imports System.Windows.Forms
Imports System.Windows.Forms.DataGridViewElementStates
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Ag = Autodesk.AutoCAD.Geometry
Imports Atf = Autodesk.AutoCAD.Customization
Imports Si = Autodesk.AutoCAD.Interop.Common
Imports Acad = Autodesk.AutoCAD.Interop.AcadApplication
Imports AcadDoc = Autodesk.AutoCAD.Interop.AcadDocument
Imports Acdb = Autodesk.AutoCAD.DatabaseServices
Imports DAT = Autodesk.AutoCAD.DatabaseServices.TextHorizontalMode
Imports DAT1 = Autodesk.AutoCAD.DatabaseServices.TextVerticalMode
Imports Autodesk.AutoCAD.DatabaseServices.OpenMode
Imports Autodesk.AutoCAD.DatabaseServices.TextHorizontalMode
Imports Autodesk.AutoCAD.DatabaseServices.TextVerticalMode
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports System.Collections.Generic
Imports Microsoft.VisualBasic
Imports System.Security.AccessControl
Imports System.Data.SqlClient
Imports Excel = Microsoft.Office.Interop.Excel
Imports Autodesk.AutoCAD.Windows
Imports Autodesk.Windows
Namespace Quarovia
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' dt1 indexes a row of DtvChapasEst (the source) and dt2 a row of DtvEstrutura (the target).
    ''' Only AutoCAD runtime exceptions are caught, and they are caught silently, so a failed query
    ''' or a combo with no selection raises an exception that reaches the caller.
    ''' </summary>
    Public Sub PegaTexMat1(ByVal dt1 As Integer, ByVal dt2 As Integer)
        'Abre as operações com Autocad dentro de Try
        Try


            'Seleciona o Revestimentos
            Dim strSelRevestimentos As String = "Select * from Revestimento"
            Dim SqlCmdRevestimentos As New SqlCommand(strSelRevestimentos, conexão)
            Dim daRevestimentos As New SqlDataAdapter(SqlCmdRevestimentos)
            Dim dsRevestimentos As New DataSet
            ' The whole table is loaded into a DataSet table named "Revestimento". Later code
            ' reads its columns by position: 1 is the name to match, 0 is the code to copy and 10
            ' goes into espfex/espfin.
            daRevestimentos.Fill(dsRevestimentos, "Revestimento")

            'Seleciona as Fitas
            Dim strSelFitas As String = "Select * from Fitas"
            Dim SqlCmdFitas As New SqlCommand(strSelFitas, conexão)
            Dim daFitas As New SqlDataAdapter(SqlCmdFitas)
            Dim dsFitas As New DataSet
            daFitas.Fill(dsFitas, "Fitas")

            'Variável que recebe o dt dos blocos e da estrutura
            Dim l As Integer = dt1
            Dim m As Integer = dt2

            'Atribui a variável ao nome da chapa da estrutura
            Dim nm As String = LTrim(RTrim(DtvChapasEst.Item(1, l).Value.ToString))
            Dim dr As String = LTrim(RTrim(DtvChapasEst.Item(12, l).Value.ToString))

            Dim strrevex As String = Nothing
            Dim fitafa1 As String = Nothing
            Dim frevin As String = Nothing
            Dim espfex As String = Nothing
            Dim espfin As String = Nothing
            Dim texfita As String = Nothing

            Dim bordaexex As String = Nothing
            Dim siba1 As Integer

            ' The edge flag is stored as 1 or 0 in column 9. It is written in both branches of the
            ' external coating test, so column 9 always reflects ChkBordas.
            siba1 = If(ChkBordas.Checked = True, 1, 0)

            ' Column 2 of the target row receives the trimmed sheet name taken from column 1 of
            ' the source row.
            DtvEstrutura.Item(2, m).Value = nm

            ' The selected text and column 1 are both trimmed before comparing, so " MDF BRANCO "
            ' matches "MDF BRANCO". Exit For keeps the first matching row. If nothing matches,
            ' columns 3 and 9 keep their previous values.
            If chkrevex.Checked = True Then
                'Verifica o revestimento selecionado. Caso marcado, mostra o código na coluna. Caso não mostra vazio.
                strrevex = cbrevex.SelectedItem.ToString
                For Each drow2 As System.Data.DataRow In dsRevestimentos.Tables("Revestimento").Rows
                    If LTrim(RTrim(drow2.Item(1).ToString)) = LTrim(RTrim(strrevex)) Then
                        espfex = LTrim(RTrim(drow2.Item(10).ToString))
                        Dim foexex As String = LTrim(RTrim(drow2.Item(0).ToString))
                        DtvEstrutura.Item(3, m).Value = foexex
                        DtvEstrutura.Item(9, m).Value = siba1
                        Exit For
                    End If
                Next
            Else
                ' When the external coating is not checked, column 3 is cleared to an empty string
                ' instead of being left as it was.
                Dim notexex As String = ""
                DtvEstrutura.Item(3, m).Value = notexex
                DtvEstrutura.Item(9, m).Value = siba1
            End If

            ' This is the internal coating, handled the same way as the external one but written
            ' to column 4. Column 9 is rewritten with the same siba1 value.
            If chkrevin.Checked = True Then
                'Verifica o revestimento selecionado. Caso marcado, mostra o código na coluna. Caso não mostra vazio.
                frevin = cbrevin.SelectedItem.ToString
                For Each drow2 As System.Data.DataRow In dsRevestimentos.Tables("Revestimento").Rows
                    If LTrim(RTrim(drow2.Item(1).ToString)) = LTrim(RTrim(frevin)) Then
                        espfin = LTrim(RTrim(drow2.Item(10).ToString))
                        Dim foexin As String = LTrim(RTrim(drow2.Item(0).ToString))
                        DtvEstrutura.Item(4, m).Value = foexin
                        DtvEstrutura.Item(9, m).Value = siba1
                        Exit For
                    End If
                Next
            Else
                Dim notexin As String = ""
                DtvEstrutura.Item(4, m).Value = notexin
                DtvEstrutura.Item(9, m).Value = siba1
            End If

            'Verifica a fita e coloca na coluna do Datagrid
            fitafa1 = Cbfitas.SelectedItem.ToString
            ' VB treats Nothing as an empty string in this comparison, so both "NENHUM" and an
            ' empty selection skip the lookup. There is no Else branch, so in that case column 5
            ' keeps its earlier value. This test requires an item to be selected in Cbfitas.
            If fitafa1 <> "NENHUM" And fitafa1 <> Nothing Then
                For Each drow4 As System.Data.DataRow In dsFitas.Tables("Fitas").Rows
                    If LTrim(RTrim(drow4.Item(1).ToString)) = LTrim(RTrim(fitafa1)) Then
                        ' For the Fitas table, column 9 is read into texfita and column 0 is the
                        ' code placed in column 5.
                        texfita = LTrim(RTrim(drow4.Item(9).ToString))
                        Dim mafita1 As String = LTrim(RTrim(drow4.Item(0).ToString))
                        DtvEstrutura.Item(5, m).Value = mafita1
                        Exit For
                    End If
                Next
            End If


            'Verifica Serralheria frontal
            If ChkFrontal.Checked Then
                ' Column 10 stores the front metalwork checkbox as 1 or 0.
                DtvEstrutura.Item(10, m).Value = 1
            Else
                DtvEstrutura.Item(10, m).Value = 0
            End If

            bordaexex = CbBordaFrontal.SelectedItem.ToString
            ' The front edge tape uses the same NENHUM/empty filter and Fitas lookup as the main
            ' tape. Its code goes to column 6, which is left unchanged when no tape applies.
            If bordaexex <> "NENHUM" And bordaexex <> Nothing Then
                For Each drowfre3 As System.Data.DataRow In dsFitas.Tables("Fitas").Rows
                    If LTrim(RTrim(drowfre3.Item(1).ToString)) = LTrim(RTrim(bordaexex)) Then
                        Dim foexex As String = LTrim(RTrim(drowfre3.Item(0).ToString))
                        DtvEstrutura.Item(6, m).Value = foexex
                        Exit For
                    End If
                Next
            End If
            ' Column 11 is set to 1 only when every earlier step in the Try finished without an
            ' exception.
            DtvEstrutura.Item(11, m).Value = 1

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try

    End Sub

    ''' <summary>
    ''' This mirrors PegaTexMat1 for front panels: dt3 is the DtvChapasFre row and dt4 the
    ''' DtvFrentes row. Unlike PegaTexMat1, the edge flag siba2 is written to column 11 only when a
    ''' coating match is found. The four tapes go to columns 5 to 8, each gated by its own checkbox.
    ''' </summary>
    Public Sub PegaTexMat2(ByVal dt3 As Integer, ByVal dt4 As Integer)
        'Abre as operações com Autocad dentro de Try
        Try

            'Seleciona o Revestimentos
            Dim strSelRevestimentos As String = "Select * from Revestimento"
            Dim SqlCmdRevestimentos As New SqlCommand(strSelRevestimentos, conexão)
            Dim daRevestimentos As New SqlDataAdapter(SqlCmdRevestimentos)
            Dim dsRevestimentos As New DataSet
            daRevestimentos.Fill(dsRevestimentos, "Revestimento")

            'Seleciona as Fitas
            Dim strSelFitas As String = "Select * from Fitas"
            Dim SqlCmdFitas As New SqlCommand(strSelFitas, conexão)
            Dim daFitas As New SqlDataAdapter(SqlCmdFitas)
            Dim dsFitas As New DataSet
            daFitas.Fill(dsFitas, "Fitas")

            'Variável que recebe o dt dos blocos e da estrutura
            Dim l As Integer = dt3
            Dim m As Integer = dt4

            'Atribui a variável ao nome da chapa da estrutura
            Dim nm As String = LTrim(RTrim(DtvChapasFre.Item(1, l).Value.ToString))
            Dim dr As String = LTrim(RTrim(DtvChapasFre.Item(12, l).Value.ToString))

            Dim strrevex As String = Nothing
            Dim fitafa1 As String = Nothing
            Dim fitafa2 As String = Nothing
            Dim fitafa3 As String = Nothing
            Dim fitafa4 As String = Nothing
            Dim frevin As String = Nothing
            Dim espf1 As String = Nothing
            Dim espf2 As String = Nothing
            Dim espf3 As String = Nothing
            Dim espf4 As String = Nothing
            Dim espfex As String = Nothing
            Dim espfin As String = Nothing


            Dim siba2 As Integer
            ' siba2 comes from ChkBordasPt, not ChkBordas, so the front grid's edge flag is
            ' independent of the structure grid's.
            siba2 = If(ChkBordasPt.Checked = True, 1, 0)

            'Atribui o nome da chapa da frente no Datagrid
            DtvFrentes.Item(2, m).Value = nm


            If chkptrevex.Checked = True Then
                'Verifica o revestimento selecionado. Caso marcado, mostra o código na coluna. Caso não mostra vazio.
                strrevex = cbptrevex.SelectedItem.ToString
                For Each drowfre2 As System.Data.DataRow In dsRevestimentos.Tables("Revestimento").Rows
                    If LTrim(RTrim(drowfre2.Item(1).ToString)) = LTrim(RTrim(strrevex)) Then
                        espfex = LTrim(RTrim(drowfre2.Item(10).ToString))
                        Dim foexex As String = LTrim(RTrim(drowfre2.Item(0).ToString))
                        DtvFrentes.Item(3, m).Value = foexex
                        DtvFrentes.Item(11, m).Value = siba2
                        Exit For
                    End If
                Next
            Else
                ' Clearing column 3 here does not touch column 11, so the edge flag stays whatever
                ' an earlier match or call left there.
                Dim notexex As String = ""
                DtvFrentes.Item(3, m).Value = notexex
            End If

            If chkptrevin.Checked = True Then
                'Verifica o revestimento selecionado. Caso marcado, mostra o código na coluna. Caso não mostra vazio.
                frevin = cbptrevin.SelectedItem.ToString
                For Each drowfre2 As System.Data.DataRow In dsRevestimentos.Tables("Revestimento").Rows
                    If LTrim(RTrim(drowfre2.Item(1).ToString)) = LTrim(RTrim(frevin)) Then
                        espfin = LTrim(RTrim(drowfre2.Item(10).ToString))
                        Dim foexin As String = LTrim(RTrim(drowfre2.Item(0).ToString))
                        DtvFrentes.Item(4, m).Value = foexin
                        DtvFrentes.Item(11, m).Value = siba2
                        Exit For
                    End If
                Next
            Else
                Dim notexin As String = ""
                DtvFrentes.Item(4, m).Value = notexin
            End If

            'Verifica a fita superior e coloca na coluna do Datagrid
            If chkptf1.Checked = True Then
                fitafa1 = cbptf1.SelectedItem.ToString
                For Each drowfre3 As System.Data.DataRow In dsFitas.Tables("Fitas").Rows
                    If LTrim(RTrim(drowfre3.Item(1).ToString)) = LTrim(RTrim(fitafa1)) Then
                        espf1 = LTrim(RTrim(drowfre3.Item(9).ToString))
                        Dim mafita1 As String = LTrim(RTrim(drowfre3.Item(0).ToString))
                        DtvFrentes.Item(5, m).Value = mafita1
                        Exit For
                    End If
                Next
            Else
                Dim nof1 As String = ""
                DtvFrentes.Item(5, m).Value = nof1
            End If

            'Verifica a fita inferior e coloca na coluna do Datagrid
            If chkptf2.Checked = True Then
                ' Lower tape: same lookup as the upper one, written to column 6 with its value in
                ' espf2.
                fitafa2 = cbptf2.SelectedItem.ToString
                For Each drowfre3 As System.Data.DataRow In dsFitas.Tables("Fitas").Rows
                    If LTrim(RTrim(drowfre3.Item(1).ToString)) = LTrim(RTrim(fitafa2)) Then
                        espf2 = LTrim(RTrim(drowfre3.Item(9).ToString))
                        Dim mafita2 As String = LTrim(RTrim(drowfre3.Item(0).ToString))
                        DtvFrentes.Item(6, m).Value = mafita2
                        Exit For
                    End If
                Next
            Else
                Dim nof2 As String = ""
                DtvFrentes.Item(6, m).Value = nof2
            End If
            'Verifica a fita direito e coloca na coluna do Datagrid
            If chkptf3.Checked = True Then
                ' Right tape goes to column 7.
                fitafa3 = cbptf3.SelectedItem.ToString
                For Each drowfre3 As System.Data.DataRow In dsFitas.Tables("Fitas").Rows
                    If LTrim(RTrim(drowfre3.Item(1).ToString)) = LTrim(RTrim(fitafa3)) Then
                        espf3 = LTrim(RTrim(drowfre3.Item(9).ToString))
                        Dim mafita3 As String = LTrim(RTrim(drowfre3.Item(0).ToString))
                        DtvFrentes.Item(7, m).Value = mafita3
                        Exit For
                    End If
                Next
            Else
                Dim nof3 As String = ""
                DtvFrentes.Item(7, m).Value = nof3
            End If

            'Verifica a fita esquerdo e coloca na coluna do Datagrid
            If chkptf4.Checked = True Then
                ' Left tape goes to column 8.
                fitafa4 = cbptf4.SelectedItem.ToString
                For Each drowfre3 As System.Data.DataRow In dsFitas.Tables("Fitas").Rows
                    If LTrim(RTrim(drowfre3.Item(1).ToString)) = LTrim(RTrim(fitafa4)) Then
                        espf4 = LTrim(RTrim(drowfre3.Item(9).ToString))
                        Dim mafita4 As String = LTrim(RTrim(drowfre3.Item(0).ToString))
                        DtvFrentes.Item(8, m).Value = mafita4
                        Exit For
                    End If
                Next
            Else
                Dim nof4 As String = ""
                DtvFrentes.Item(8, m).Value = nof4
            End If




            ' Column 12 of the front row is set to 1 only after all the lookups above completed
            ' without an exception.
            DtvFrentes.Item(12, m).Value = 1


        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Cria materiais
    ''' </summary>
    Private Sub CriaMat(ByVal nomat As String, ByVal texmat As String, Optional ByVal rota As Boolean = False)

        ' nomat may contain line feeds. They are stripped and the result trimmed, both when
        ' searching for an existing entry and when naming the new material.
        Try
            Dim ed As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
            Dim db As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
            ' Every change below, including the removal of an existing material, only takes effect
            ' on Commit. Leaving the Using block without committing discards them.
            Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()

                Dim mdict As DBDictionary = tr.GetObject(db.MaterialDictionaryId, OpenMode.ForWrite)

                'Deleta o material se já existir
                For Each entry As Autodesk.AutoCAD.DatabaseServices.DBDictionaryEntry In mdict
                    ' The comparison is an exact, case-sensitive string match against the
                    ' dictionary key. A match removes that entry by its ObjectId, so the following
                    ' SetAt does not meet an existing name.
                    If entry.Key = Trim(nomat.Replace(vbLf, "")) Then
                        mdict.Remove(entry.Value)
                    End If
                Next

                'Define o nome do material
                Dim matName As String = Trim(nomat.Replace(vbLf, ""))

                'Define os mapeadores de material
                Dim rotatX, rotatY As Double
                ' rota decides where the 0.01 factor sits in the first two matrix rows. With rota
                ' False, the rows are {0.01,0,0,0} and {0,0.01,0,0}, so each axis is scaled by
                ' 0.01. With rota True, they are {0,0.01,0,0} and {0.01,0,0,0}, which exchanges
                ' the U and V axes of the texture.
                If rota Then
                    rotatX = 0
                    rotatY = 0.01
                Else
                    rotatX = 0.01
                    rotatY = 0
                End If

                ' The sixteen values fill the 4x4 matrix row by row. The third row scales Z by 10
                ' and the last entry is 0.1.
                Dim matrix As New Ag.Matrix3d(New Double() {rotatX, rotatY, 0, 0, rotatY, rotatX, 0, 0, 0, 0, 10, 0, 0, 0, 0, 0.1})
                ' Box projection with tiling in both directions and no automatic transform, so the
                ' texture is placed only by the matrix above.
                Dim mapBasis As Autodesk.AutoCAD.GraphicsInterface.Mapper = New Autodesk.AutoCAD.GraphicsInterface.Mapper(Autodesk.AutoCAD.GraphicsInterface.Projection.Box, Autodesk.AutoCAD.GraphicsInterface.Tiling.Tile, Autodesk.AutoCAD.GraphicsInterface.Tiling.Tile, Autodesk.AutoCAD.GraphicsInterface.AutoTransform.None, matrix)

                'Define a textura do material
                Dim tex As New Autodesk.AutoCAD.GraphicsInterface.ImageFileTexture
                ' texmat is used directly as the image file path for the texture.
                tex.SourceFileName = texmat

                ' The Override method with factor 1.0 and no color lets the map below supply the
                ' color in place of a fixed one.
                Dim MapColor As New Autodesk.AutoCAD.GraphicsInterface.MaterialColor(Autodesk.AutoCAD.GraphicsInterface.Method.Override, 1.0, Nothing)

                ' The map reads its image from the file texture at blend factor 1 and uses the box
                ' mapper. The same map object is shared by the diffuse, refraction and specular
                ' components.
                Dim Map As New Autodesk.AutoCAD.GraphicsInterface.MaterialMap(Autodesk.AutoCAD.GraphicsInterface.Source.File, tex, 1, mapBasis)

                Dim diff As New Autodesk.AutoCAD.GraphicsInterface.MaterialDiffuseComponent(MapColor, Map)
                ' The refraction index is 1.5, and the specular component has a gloss factor of
                ' 0.1.
                Dim refr As New Autodesk.AutoCAD.GraphicsInterface.MaterialRefractionComponent(1.5, Map)
                Dim spec As New Autodesk.AutoCAD.GraphicsInterface.MaterialSpecularComponent(MapColor, Map, 0.1)

                ' The material dictionary is opened for write a second time within the same
                ' transaction, which yields the same dictionary that mdict already holds.
                Dim mat_dict As Autodesk.AutoCAD.DatabaseServices.DBDictionary = tr.GetObject(db.MaterialDictionaryId, OpenMode.ForWrite, False)

                Dim mat As New Autodesk.AutoCAD.DatabaseServices.Material

                mat.Name = matName
                mat.Diffuse = diff
                mat.Refraction = refr
                mat.Specular = spec
                mat.Mode = Autodesk.AutoCAD.GraphicsInterface.Mode.Realistic
                mat.IlluminationModel = Autodesk.AutoCAD.GraphicsInterface.IlluminationModel.BlinnShader

                ' SetAt adds the material under the cleaned name. AddNewlyCreatedDBObject must
                ' follow so the transaction tracks the new object and persists it on Commit.
                mat_dict.SetAt(matName, mat)
                tr.AddNewlyCreatedDBObject(mat, True)

                tr.Commit()
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime errors reach this message box. Because the transaction was not
            ' committed, a removed material is not lost.
            MsgBox(ex.Message)
        End Try

    End Sub
End Class
End Namespace
