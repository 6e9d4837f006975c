' Loads the application's settings from the Parametros table into module-level variables that
' other code reads. Every row is scanned in one pass. Column 0 holds the setting key, which is
' matched after trimming and lowercasing. Column 2 holds the value: text settings are stored
' trimmed, and numeric settings fall back to 0 when the value is not numeric. The shared
' connection `conexão` must already be set before this runs. Any failure ends the load with a
' message box, and variables assigned up to that point keep their new values.
Imports System.Reflection
Imports Microsoft.VisualBasic.FileIO
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors


Namespace Orcamento.Quarovia

Partial Module Globals

    ''' <summary>
    ''' Nothing is reset first. A global whose key has no row in the table keeps whatever value it
    ''' held before the call. If the table has two rows with the same key, the later row read wins,
    ''' because the loop keeps overwriting.
    ''' </summary>
    Public Sub GetAllConfig()

        Dim consulta As String
        Dim comando_sql As SqlClient.SqlCommand
        Dim adaptador As SqlClient.SqlDataAdapter
        Dim dataset_tabela As DataSet
        Dim linha As DataRow

        Try
            ' `SELECT *` means the code relies on column positions in the table definition rather
            ' than on column names. Index 0 is read as the key and index 2 as the value, and
            ' column 1 is never read.
            consulta = "SELECT * FROM Parametros"
            ' This uses the shared module-level connection. SqlDataAdapter.Fill opens a closed
            ' connection and closes it again afterwards, so the caller does not have to open it.
            ' An open connection is left open.
            comando_sql = New SqlClient.SqlCommand(consulta, conexão)
            adaptador = New SqlClient.SqlDataAdapter(comando_sql)
            dataset_tabela = New DataSet
            ' The rows are copied into an in-memory DataSet under the table name "Parametros". The
            ' lookups below read that copy, not the live table.
            adaptador.Fill(dataset_tabela, "Parametros")
            ' Each row is tested against every key in turn, and at most one distinct key matches.
            ' A row whose key matches none of them is ignored.
            For Each linha In dataset_tabela.Tables("Parametros").Rows
                ' Text settings use `ToString`, so a NULL value (DBNull) becomes an empty string
                ' rather than raising an error. For example, a value of "  Rua A  " is stored as
                ' "Rua A".
                If LTrim(RTrim(LCase(linha(0).ToString))) = "nome" Then nomeemp = LTrim(RTrim(linha(2).ToString))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "telefone1" Then telemp = LTrim(RTrim(linha(2).ToString))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "e-mail" Then emailemp = LTrim(RTrim(linha(2).ToString))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "endereco" Then endemp = LTrim(RTrim(linha(2).ToString))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "cep" Then cepemp = LTrim(RTrim(linha(2).ToString))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "numero" Then numero = LTrim(RTrim(linha(2).ToString))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "logo" Then logo = LTrim(RTrim(linha(2).ToString))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "uf" Then uf = LTrim(RTrim(linha(2).ToString))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "municipio" Then municipio = LTrim(RTrim(linha(2).ToString))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "cabecalho" Then cabecalho = LTrim(RTrim(linha(2).ToString))
                ' Numeric settings go through `IIf`, which returns Object. The assignment then
                ' converts that result to the global's declared type. `IsNumeric` is False for
                ' NULL or for text such as "abc", so those cases store 0. A value like "15" passes
                ' the check and is converted on assignment.
                If LTrim(RTrim(LCase(linha(0).ToString))) = "imposto" Then imposto = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "frete" Then frete = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "montagem" Then montagem = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "comissao" Then comissao = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "rt" Then Rt = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "adicional" Then adicional = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "desconto" Then desconto = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                ' Several keys are stored under a variable with a different name. Here
                ' "multiplicador" fills `Markup`. Below, "expmed" fills `tipoexp`, "refilarsobras"
                ' fills `refsobras`, and "lsobramin" and "lcortemin" fill `sobramin` and
                ' `cortemin`. Renaming either the key or the variable must keep this mapping
                ' intact.
                If LTrim(RTrim(LCase(linha(0).ToString))) = "multiplicador" Then Markup = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                ' "cabecalho" is matched again here with the same trimmed-text assignment, so the
                ' stored value is the same as the earlier match.
                If LTrim(RTrim(LCase(linha(0).ToString))) = "cabecalho" Then cabecalho = LTrim(RTrim(linha(2).ToString))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "obs" Then obs = LTrim(RTrim(linha(2).ToString))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "iniciais" Then iniciais = LTrim(RTrim(linha(2).ToString))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "numseq" Then numseq = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "dirtex" Then dirtex = LTrim(RTrim(linha(2).ToString))
                ' The "expmed" value is kept as trimmed text, not forced to a number, unlike the
                ' numeric settings around it.
                If LTrim(RTrim(LCase(linha(0).ToString))) = "expmed" Then tipoexp = LTrim(RTrim(linha(2).ToString))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "precochapas" Then precochapas = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                ' Settings that act as flags, such as "ocultarpreco", are loaded through the same
                ' numeric path. A non-numeric entry therefore becomes 0 instead of raising an
                ' error.
                If LTrim(RTrim(LCase(linha(0).ToString))) = "ocultarpreco" Then ocultarpreco = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "codigo2" Then codigo2 = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "maodeobra" Then maodeobra = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "embalagem" Then embalagem = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "serra" Then serra = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "rx" Then rx = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "ry" Then ry = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "uniareas" Then uniareas = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "maqhoriz" Then maqhoriz = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "inicortes" Then inicortes = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "fases" Then fases = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "refilarsobras" Then refsobras = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "cobrarscorte" Then cobrarscorte = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "cobrarrefilo" Then cobrarrefilo = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "incluilista" Then incluilista = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "impcolor" Then impcolor = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "printsobras" Then printsobras = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "etiqadic" Then etiqadic = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "etiqadicqtd" Then etiqadicqtd = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "codebardig" Then codebardig = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "sombrearplano" Then sombrearplano = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "preenchersob" Then preenchersob = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "estiloborda" Then estiloborda = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "printlocal" Then printlocal = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "tiposcorte" Then tiposcorte = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "valorscorte" Then valorscorte = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                ' "uniareas" and "maqhoriz" are tested a second time with the same conversion. The
                ' result is identical to the first assignment.
                If LTrim(RTrim(LCase(linha(0).ToString))) = "uniareas" Then uniareas = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "maqhoriz" Then maqhoriz = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "cobrarscolagem" Then cobrarscolagem = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "somardespcol" Then somardespcol = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "tiposcolagem" Then tiposcolagem = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "valorscolagem" Then valorscolagem = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "cobrarsusinagem" Then cobrarsusinagem = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "tiposusinagem" Then tiposusinagem = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "valorsusinagem" Then valorsusinagem = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                ' The "lsobramin" and "lcortemin" rows feed `sobramin` and `cortemin`, so a search
                ' on the variable name will not find the key.
                If LTrim(RTrim(LCase(linha(0).ToString))) = "lsobramin" Then sobramin = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "lcortemin" Then cortemin = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "custom2" Then custom2 = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "custohora" Then custohora = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "tmodulo" Then tmodulo = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "tm2" Then tm2 = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "tporta" Then tporta = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "tgaveta" Then tgaveta = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "tipocalc" Then tipocalc = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                If LTrim(RTrim(LCase(linha(0).ToString))) = "ganhom2" Then ganhom2 = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
                ' This is the last key checked. Any new setting needs its own line inside this
                ' loop, with its key in lowercase to match the normalized column 0 value.
                If LTrim(RTrim(LCase(linha(0).ToString))) = "ganhohora" Then ganhohora = IIf(IsNumeric(linha(2)) = False, 0, linha(2))
            Next
        Catch Ex As System.Exception
            ' Errors from the query or from converting a value end the whole loop. Rows after the
            ' failing one are not applied. The exception is not rethrown, so callers cannot tell
            ' that loading stopped part way.
            MsgBox(Ex.Message & "  Erro ao ler dados em config", MsgBoxStyle.OkOnly)
        End Try

    End Sub


End Module
End Namespace
