' Prices a sliding-door runner from the Materiais table and reassigns render materials on the
' tagged faces of a door block. GetCorredica returns its results through ByRef arguments and reads
' the form's shared connection. It also uses the OpCorr flag, so a missing runner is reported only
' until the user answers Yes. SetXdataPorta reads the form's finish fields (Fex, Fin, F1–F4, Ch,
' RevBordas, rota, pWidth, pHeight). It writes materials and fresh DOMUS xdata to Face entities in
' one transaction.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.GraphicsInterface

Partial Public Class FrmAplicar
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Opens the shared connection only if it is closed, and the Finally block closes it again. If
	''' no row matches, the ByRef outputs keep the values the caller passed in.
	''' </summary>
	Private Sub GetCorredica(ByVal cod As String, ByVal tam As Single, ByRef codCorr As String, ByRef descrCorr As String, ByRef valCorr As String, ByRef qtdCorr As Single, ByRef valTotal As Single)
		Try
			If conexão.State = ConnectionState.Closed Then conexão.Open()
			' The caller's size is scaled by ten before it is compared with column 10; for
			' example, tam 45 matches a stored 450.
			Dim tamCorr As Single = tam * 10
			Dim consulta As String = "select * from Materiais where mat1=@cod "
			Dim cmd As New SqlCommand(consulta, conexão)
			cmd.Parameters.AddWithValue("@cod", If(cod, ""))
			Dim DReader As SqlDataReader = cmd.ExecuteReader()
			' Every row for the code is scanned, so if several rows match the size, the last
			' matching row wins.
			While DReader.Read()
				If tamCorr = DReader(10) Then
					codCorr = Trim(DReader(0))
					descrCorr = Trim(DReader(1))
					valCorr = Trim(DReader(8))
					qtdCorr = 1
					' valCorr is a string, so the multiplication relies on implicit conversion;
					' with qtdCorr fixed at 1, valTotal equals the unit price.
					valTotal = valCorr * qtdCorr
				End If
			End While
			conexão.Close()
		Catch ex As System.Exception
			' Any exception ends up here, including a database error or a failed conversion. Once
			' the user has answered Yes, later failures return silently.
			If OpCorr = True Then Exit Sub
			' Answering Yes sets OpCorr, which suppresses this prompt on later calls; answering No
			' leaves it unset, so the prompt can appear again.
			If MsgBox("A corrediça utilizada do tipo = '" & cod & "' não está cadastrada! Portanto não será contabilizada. ", MsgBoxStyle.YesNo, "Item não cadastrado!") = MsgBoxResult.Yes Then OpCorr = True
		Finally
			If conexão.State <> ConnectionState.Closed Then conexão.Close()
		End Try
	End Sub

	''' <summary>
	''' Processes Face entities placed directly in the block definition, and those one nesting level
	''' down inside block references it contains. Deeper nesting is not visited.
	''' </summary>
	Public Sub SetXdataPorta(ByRef block As BlockReference)
		Using tr As Transaction = db.TransactionManager.StartTransaction()
			' The texture scales are reciprocals of the panel size; for example, pWidth 0.5 and
			' pHeight 2 give scaleX 2 and scaley 0.5.
			Dim scaleX As Double = 1 / pWidth
			Dim scaley As Double = 1 / pHeight
			Dim scaleZ As Double = 1
			Dim resbufSearch As ResultBuffer
			Dim resbuf As ResultBuffer
			Dim ativo As Boolean = False
			Dim texMapper As Mapper

			Dim rotacao As Integer = CInt(rota)
			' When rota is 1, the diagonal terms are zeroed and the scales move off-diagonal,
			' which swaps the X and Y axes. Otherwise the matrix is diagonal, and Z also takes the
			' Y scale.
			Dim m00 As Double = If(rotacao = 1, 0, scaleX)
			Dim m11 As Double = If(rotacao = 1, 0, scaley)
			Dim m01 As Double = If(rotacao = 1, scaleX, 0)
			Dim m12 As Double = If(rotacao = 1, scaley, 0)
			Dim m22 As Double = If(rotacao = 1, scaleZ, m11)

			' With the example scales, unrotated gives diag(2, 0.5, 0.5, 1). Rotated gives rows
			' (0,2,0,0), (2,0,0.5,0), (0,0.5,1,0) and (0,0,0,1).
			Dim M4 As Matrix3d = New Matrix3d(New Double() {m00, m01, 0, 0, m01, m11, m12, 0, 0, m12, m22, 0, 0, 0, 0, 1})
			'Obter Xdata do Bloco identificar o componente alterar o material x
			texMapper = New Mapper(Projection.Box, Tiling.Tile, Tiling.Tile, AutoTransform.None, M4)
			Dim blkRef1 As BlockTableRecord
			Dim entId As ObjectId
			Dim id As ObjectId = block.BlockTableRecord
			blkRef1 = id.GetObject(OpenMode.ForRead)
			' Entities are opened ForWrite even when they are only inspected, because matching
			' faces get new materials and xdata.
			For Each entId In blkRef1
				Dim ent1 As Entity = tr.GetObject(entId, OpenMode.ForWrite)
				If TypeOf ent1 Is BlockReference Then
					id = DirectCast(ent1, BlockReference).BlockTableRecord
					Dim blkRef As BlockTableRecord
					blkRef = id.GetObject(OpenMode.ForRead)
					For Each id2 As ObjectId In blkRef
						Dim ent2 As Entity = tr.GetObject(id2, OpenMode.ForWrite)
						If TypeOf ent2 Is Autodesk.AutoCAD.DatabaseServices.Face Then
							Dim faceObj As Autodesk.AutoCAD.DatabaseServices.Face = CType(ent2, Autodesk.AutoCAD.DatabaseServices.Face)
							resbufSearch = faceObj.XData
							resbuf = New ResultBuffer
							Dim layerId As String = Nothing
							' A face without xdata is left untouched. Otherwise resbuf starts
							' empty and becomes the face's xdata after the scan.
							If IsNothing(resbufSearch) = False Then
								Dim strings As ResultBufferEnumerator = resbufSearch.GetEnumerator()
								While (strings.MoveNext())
									Dim tv As TypedValue = CType(strings.Current, TypedValue)
									' ativo is declared once for the whole method and is reset
									' only when a tag matches. A DOMUS face with no recognised tag
									' therefore leaves it True for the next face.
									If (tv.TypeCode = 1001 And tv.Value.ToString() = "DOMUS") Then
										ativo = True
									End If
									If (tv.TypeCode = 1000 And ativo = True) Then
										' The tag is the text before the first semicolon; for
										' example, "fex;L1" yields "fex".
										layerId = Trim(tv.Value.ToString()).Split(";"c)(0)
									End If
									If (tv.TypeCode = 1000 And layerId = "fex" And ativo = True) Then
										' The rebuilt xdata keeps the tag but replaces the stored
										' layer with the outer block's layer; for example,
										' "fex;L1" on a block on layer L2 becomes "fex;L2".
										resbuf = New ResultBuffer(New TypedValue(1001, "DOMUS"),
											New TypedValue(1000, layerId & ";" & block.Layer))
										ativo = False
										' Priority for the outer face: the Fex material first,
										' with an "H" suffix for rotated doors. Next, ByLayer when
										' Ch is set. Otherwise the box mapper is kept on the
										' current material.
										If Fex <> "" Then
											faceObj.Material = Fex & If(rota = 1, "H", "")
											Exit While
										ElseIf Ch <> "" Then
											faceObj.Material = "ByLayer"
											Exit While
										Else
											' This branch does not exit, so scanning continues
											' through the remaining xdata values.
											faceObj.MaterialMapper = texMapper
										End If
									End If


									' The inner face follows the same priority as the outer one,
									' but uses Fin.
									If (tv.TypeCode = 1000 And layerId = "fin" And ativo = True) Then
										resbuf = New ResultBuffer(New TypedValue(1001, "DOMUS"),
											New TypedValue(1000, layerId & ";" & block.Layer))
										ativo = False
										If Fin <> "" Then
											faceObj.Material = Fin & If(rota = 1, "H", "")
											Exit While
										ElseIf Ch <> "" Then
											faceObj.Material = "ByLayer"
											Exit While
										Else
											faceObj.MaterialMapper = texMapper
										End If
									End If


									If (tv.TypeCode = 1000 And layerId = "f1" And ativo = True) Then
										resbuf = New ResultBuffer(New TypedValue(1001, "DOMUS"),
											New TypedValue(1000, layerId & ";" & block.Layer))
										ativo = False
										' For edge faces f1–f4, RevBordas = 1 with a non-empty Fex
										' makes the edge match the outer finish. Otherwise the
										' edge's own field is used, and if that is empty the
										' material is left unchanged.
										If Fex <> "" And RevBordas = 1 Then
											faceObj.Material = Fex
											Exit While
										ElseIf F1 <> "" Then
											faceObj.Material = F1
											Exit While
										End If
									End If
									If (tv.TypeCode = 1000 And layerId = "f2" And ativo = True) Then
										resbuf = New ResultBuffer(New TypedValue(1001, "DOMUS"),
											New TypedValue(1000, layerId & ";" & block.Layer))
										ativo = False
										If Fex <> "" And RevBordas = 1 Then
											faceObj.Material = Fex
											Exit While
										ElseIf F2 <> "" Then
											faceObj.Material = F2
											Exit While
										End If
									End If
									If (tv.TypeCode = 1000 And layerId = "f3" And ativo = True) Then
										resbuf = New ResultBuffer(New TypedValue(1001, "DOMUS"),
											New TypedValue(1000, layerId & ";" & block.Layer))
										ativo = False
										If Fex <> "" And RevBordas = 1 Then
											faceObj.Material = Fex
											Exit While
										ElseIf F3 <> "" Then
											faceObj.Material = F3
											Exit While
										End If
									End If
									If (tv.TypeCode = 1000 And layerId = "f4" And ativo = True) Then
										resbuf = New ResultBuffer(New TypedValue(1001, "DOMUS"),
											New TypedValue(1000, layerId & ";" & block.Layer))
										ativo = False
										If Fex <> "" And RevBordas = 1 Then
											faceObj.Material = Fex
											Exit While
										ElseIf F4 <> "" Then
											faceObj.Material = F4
											Exit While
										End If
									End If

								End While
								' Only the DOMUS tag and layer pair survives. Any other xdata on
								' the face is dropped, and if no tag matched, the empty buffer is
								' assigned.
								faceObj.XData = resbuf
							End If
						End If
					Next
				End If
				' Faces sitting directly in the door definition go through the same tag rules as
				' the nested ones above.
				If TypeOf ent1 Is Autodesk.AutoCAD.DatabaseServices.Face Then
					Dim faceObj As Autodesk.AutoCAD.DatabaseServices.Face = CType(ent1, Autodesk.AutoCAD.DatabaseServices.Face)
					resbufSearch = faceObj.XData
					resbuf = New ResultBuffer
					Dim layerId As String = Nothing
					If IsNothing(resbufSearch) = False Then
						Dim strings As ResultBufferEnumerator = resbufSearch.GetEnumerator()
						While (strings.MoveNext())
							Dim tv As TypedValue = CType(strings.Current, TypedValue)
							If (tv.TypeCode = 1001 And tv.Value.ToString() = "DOMUS") Then
								ativo = True
							End If
							If (tv.TypeCode = 1000 And ativo = True) Then
								layerId = Trim(tv.Value.ToString()).Split(";"c)(0)
							End If
							If (tv.TypeCode = 1000 And layerId = "fex" And ativo = True) Then
								resbuf = New ResultBuffer(New TypedValue(1001, "DOMUS"),
									New TypedValue(1000, layerId & ";" & block.Layer))
								ativo = False
								If Fex <> "" Then
									faceObj.Material = Fex & If(rota = 1, "H", "")
									Exit While
								ElseIf Ch <> "" Then
									faceObj.Material = "ByLayer"
									Exit While
								Else
									faceObj.MaterialMapper = texMapper
								End If
							End If


							If (tv.TypeCode = 1000 And layerId = "fin" And ativo = True) Then
								resbuf = New ResultBuffer(New TypedValue(1001, "DOMUS"),
									New TypedValue(1000, layerId & ";" & block.Layer))
								ativo = False
								If Fin <> "" Then
									faceObj.Material = Fin & If(rota = 1, "H", "")
									Exit While
								ElseIf Ch <> "" Then
									faceObj.Material = "ByLayer"
									Exit While
								Else
									faceObj.MaterialMapper = texMapper
								End If
							End If


							If (tv.TypeCode = 1000 And layerId = "f1" And ativo = True) Then
								resbuf = New ResultBuffer(New TypedValue(1001, "DOMUS"),
									New TypedValue(1000, layerId & ";" & block.Layer))
								ativo = False
								If Fex <> "" And RevBordas = 1 Then
									faceObj.Material = Fex
									Exit While
								ElseIf F1 <> "" Then
									faceObj.Material = F1
									Exit While
								End If
							End If
							If (tv.TypeCode = 1000 And layerId = "f2" And ativo = True) Then
								resbuf = New ResultBuffer(New TypedValue(1001, "DOMUS"),
									New TypedValue(1000, layerId & ";" & block.Layer))
								ativo = False
								If Fex <> "" And RevBordas = 1 Then
									faceObj.Material = Fex
									Exit While
								ElseIf F2 <> "" Then
									faceObj.Material = F2
									Exit While
								End If
							End If
							If (tv.TypeCode = 1000 And layerId = "f3" And ativo = True) Then
								resbuf = New ResultBuffer(New TypedValue(1001, "DOMUS"),
									New TypedValue(1000, layerId & ";" & block.Layer))
								ativo = False
								If Fex <> "" And RevBordas = 1 Then
									faceObj.Material = Fex
									Exit While
								ElseIf F3 <> "" Then
									faceObj.Material = F3
									Exit While
								End If
							End If
							If (tv.TypeCode = 1000 And layerId = "f4" And ativo = True) Then
								resbuf = New ResultBuffer(New TypedValue(1001, "DOMUS"),
									New TypedValue(1000, layerId & ";" & block.Layer))
								ativo = False
								If Fex <> "" And RevBordas = 1 Then
									faceObj.Material = Fex
									Exit While
								ElseIf F4 <> "" Then
									faceObj.Material = F4
									Exit While
								End If
							End If

						End While
						faceObj.XData = resbuf
					End If
				End If
				' Pumps the Windows message queue after each top-level entity so the form stays
				' responsive during long blocks.
				System.Windows.Forms.Application.DoEvents()

			Next

			' Changes are saved only here. An exception before this line leaves the Using block
			' without committing, so the edits are discarded.
			tr.Commit()

		End Using

	End Sub


End Class
