' Looks up priced "other pieces" for a cabinet piece in a SQL table, and registers an application
' name in the AutoCAD drawing database. UpdateOutrosPecas reduces a raw piece tag to a base name
' and queries OutrosEscolhidosTabelas by table, piece and furniture type. If that finds nothing,
' it queries by table and piece only. Matching rows are packed into one string: fields within a
' row are joined by ";" and rows are separated by "|". Both methods rely on form-level state: the
' shared connection conexão, which each query opens and closes, and the drawing database db.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors
Imports Login.MODELO
Partial Public Class FrmAplicar
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Returns "" when neither query matches a row or both queries fail. Otherwise each matched row
	''' gives twelve fields, taken from columns 1, 3, 7, 8 and 9 through 16.
	''' </summary>
	Function UpdateOutrosPecas(ByVal peca As String, ByVal tabela As String, ByVal tipomovel As String, ByVal Base As Single, ByVal Altura As Single) As String
		Dim retorno As String = ""
		' Only the text before the first ";" names the piece, so "ptabrir_sd;x" becomes
		' "ptabrir_sd". Surrounding spaces and line feeds are then stripped.
		Dim pecasX() As String = peca.Split(";")
		Dim pecalimpa As String = Nothing
		If pecasX.Count > 1 Then
			'tenho uma peça com ;
			pecalimpa = (Trim(pecasX(0))).Replace(vbLf, "")
		Else
			pecalimpa = (Trim(peca)).Replace(vbLf, "")
		End If
		Dim bAbs As Single = Math.Abs(Base)
		Dim HAbs As Single = Math.Abs(Altura)


		' Maps variant tags to their base name, for example "topoc" to "topo" or "ptbasc_ii" to
		' "ptbasc". The match is case-sensitive, and tags not listed pass through unchanged.
		Select Case pecalimpa
			Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
				pecalimpa = "topo"
			Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te", "ptabrirrace", "ptabrirracd"
				pecalimpa = "ptabrir"
			Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td"
				pecalimpa = "ptbasc"
			Case "ptintinf", "ptintinf_id", "ptintinf_ie", "ptintinf_im"
				pecalimpa = "ptintinf"
			Case "ptextinf", "ptextinf_id", "ptextinf_ie", "ptextinf_im"
				pecalimpa = "ptextinf"
			Case "ptintsup", "ptintsup_sd", "ptintsup_se", "ptintsup_sm"
				pecalimpa = "ptintsup"
			Case "ptextsup", "ptextsup_sd", "ptextsup_se", "ptextsup_sm"
				pecalimpa = "ptextsup"
			Case "ptinttot", "ptinttot_td", "ptinttot_te", "ptinttot_tm"
				pecalimpa = "ptinttot"
			Case "ptexttot", "ptexttot_td", "ptexttot_te", "ptexttot_tm"
				pecalimpa = "ptexttot"
		End Select


		If conexão.State = ConnectionState.Closed Then conexão.Open()
		Dim encontrou As Boolean = False
		' The stored columns are trimmed in SQL so that padded values still equal the trimmed
		' parameters.
		Dim strComandoSql As String = "SELECT * FROM OutrosEscolhidosTabelas WHERE LTRIM(RTRIM(NomeTabela)) = @NomeTabela AND  LTRIM(RTRIM(Peca)) = @Peca AND  LTRIM(RTRIM(TipoMovel)) = @TipoMovel "
		Dim comandoSQL As SqlClient.SqlCommand = conexão.CreateCommand()
		comandoSQL.CommandText = strComandoSql
		comandoSQL.Parameters.AddWithValue("@NomeTabela", LTrim(RTrim(tabela)))
		comandoSQL.Parameters.AddWithValue("@Peca", pecalimpa)
		' The furniture type is compared in upper case. An empty string is sent when UCase yields
		' Nothing.
		comandoSQL.Parameters.AddWithValue("@TipoMovel", If(UCase(tipomovel), ""))
		Dim ContaHidden As Integer = 0
		Dim result As Single = 0
		Try
			Dim iReader As SqlClient.SqlDataReader = comandoSQL.ExecuteReader
			Do While (iReader.Read())
				encontrou = True
				' Column 8 is converted to Single. A value that cannot be converted throws, which
				' jumps to the Catch block and triggers the fallback query.
				result = CType(iReader(8), Single)
				' Only the first row is written without a leading "|". Two rows therefore give
				' "r1f1;...;r1f12|r2f1;...;r2f12".
				If ContaHidden > 0 Then
					retorno += "|" & Trim(iReader(1).ToString) & ";" & Trim(iReader(3).ToString) & ";" & Trim(iReader(7).ToString) & ";" & CType(result, String) _
							& ";" & Trim(iReader(9).ToString) & ";" & Trim(iReader(10).ToString) & ";" & Trim(iReader(11).ToString) _
							& ";" & Trim(iReader(12).ToString) & ";" & Trim(iReader(13).ToString) & ";" & Trim(iReader(14).ToString) _
							& ";" & Trim(iReader(15).ToString) & ";" & Trim(iReader(16).ToString)
				Else
					retorno += (Trim(iReader(1).ToString) & ";" & Trim(iReader(3).ToString) & ";" & Trim(iReader(7).ToString) & ";" & CType(result, String) _
							& ";" & Trim(iReader(9).ToString) & ";" & Trim(iReader(10).ToString) & ";" & Trim(iReader(11).ToString) _
							& ";" & Trim(iReader(12).ToString) & ";" & Trim(iReader(13).ToString) & ";" & Trim(iReader(14).ToString) _
							& ";" & Trim(iReader(15).ToString) & ";" & Trim(iReader(16).ToString))
				End If
				ContaHidden += 1
				' Lets the form process pending messages while rows are read.
				System.Windows.Forms.Application.DoEvents()
			Loop
			conexão.Close()
		Catch ex As Exception
			' Clearing the flag after an error makes the type-less fallback query run.
			encontrou = False
			conexão.Close()
			MsgBox(ex.Message & Chr(13) & "Codigo: " & ex.HResult, MsgBoxStyle.Exclamation)
		End Try
		' Fallback query: the furniture type is dropped, so rows for the same table and piece
		' under any type are returned.
		If Not encontrou Then
			If conexão.State = ConnectionState.Closed Then conexão.Open()
			strComandoSql = "SELECT * FROM OutrosEscolhidosTabelas WHERE LTRIM(RTRIM(NomeTabela)) = @NomeTabela AND LTRIM(RTRIM(Peca)) = @Peca "
			comandoSQL = conexão.CreateCommand()
			comandoSQL.CommandText = strComandoSql
			comandoSQL.Parameters.AddWithValue("@NomeTabela", LTrim(RTrim(tabela)))
			comandoSQL.Parameters.AddWithValue("@Peca", pecalimpa)
			ContaHidden = 0
			result = 0
			' Discards any partial text left by a first query that failed midway.
			retorno = ""
			Try
				Dim iReader As SqlClient.SqlDataReader = comandoSQL.ExecuteReader
				Do While (iReader.Read())
					encontrou = True
					result = CType(iReader(8), Single)
					If ContaHidden > 0 Then
						retorno += "|" & Trim(iReader(1).ToString) & ";" & Trim(iReader(3).ToString) & ";" & Trim(iReader(7).ToString) & ";" & CType(result, String) _
								& ";" & Trim(iReader(9).ToString) & ";" & Trim(iReader(10).ToString) & ";" & Trim(iReader(11).ToString) _
								& ";" & Trim(iReader(12).ToString) & ";" & Trim(iReader(13).ToString) & ";" & Trim(iReader(14).ToString) _
								& ";" & Trim(iReader(15).ToString) & ";" & Trim(iReader(16).ToString)
					Else
						retorno += (Trim(iReader(1).ToString) & ";" & Trim(iReader(3).ToString) & ";" & Trim(iReader(7).ToString) & ";" & CType(result, String) _
								& ";" & Trim(iReader(9).ToString) & ";" & Trim(iReader(10).ToString) & ";" & Trim(iReader(11).ToString) _
								& ";" & Trim(iReader(12).ToString) & ";" & Trim(iReader(13).ToString) & ";" & Trim(iReader(14).ToString) _
								& ";" & Trim(iReader(15).ToString) & ";" & Trim(iReader(16).ToString))
					End If
					ContaHidden += 1
					System.Windows.Forms.Application.DoEvents()
				Loop
				conexão.Close()
			Catch ex As Exception
				encontrou = False
				conexão.Close()
				MsgBox(ex.Message & Chr(13) & "Codigo: " & ex.HResult, MsgBoxStyle.Exclamation)
			End Try
		End If
		Return retorno
	End Function

	''' <summary>
	''' Makes sure regAppName exists in the drawing's registered application table, which AutoCAD
	''' requires before extended data can be attached under that name.
	''' </summary>
	Private Sub AddRegAppTableRecord(ByVal regAppName As String)


		Using trans As Transaction = db.TransactionManager.StartTransaction()
			'  Get (open for read or write) the table's
			'  ObjectId from the RegAppTableId database class property
			'  but it is also commonly retrieved via the SymbolUtilityServices.
			Dim rat As RegAppTable
			' The table is opened for read only. It is upgraded to write access only when a record
			' must be added.
			rat = trans.GetObject(db.RegAppTableId, OpenMode.ForRead, False)
			'  If the regapp (named regAppName) isn't already
			'  present, then add it to the registered
			'  applications table
			If rat.Has(regAppName) = False Then
				rat.UpgradeOpen()
				'  Regapp isn't in the table, so lets add it
				Dim ratr As RegAppTableRecord
				ratr = New RegAppTableRecord
				ratr.Name = regAppName
				rat.Add(ratr)
				' Hands the new record to the transaction, so it is saved when the transaction
				' commits and disposed of if it does not.
				trans.AddNewlyCreatedDBObject(ratr, True)
			End If
			' The transaction is committed even when the name was already present.
			trans.Commit()
		End Using
	End Sub
End Class
