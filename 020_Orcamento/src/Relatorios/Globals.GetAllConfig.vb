' Reads every row of the Parametros table through the shared Conexão connection and copies the
' recognised settings into shared variables. Each row is a key/value pair: column 0 holds the
' setting name, matched case-insensitively after trimming, and column 2 holds its value, while
' column 1 is never read. Text settings receive the trimmed value as a string, and numeric
' settings receive the raw value, or 0 when it is not numeric. The variables only hold the stored
' settings after this routine has run, and calling it again reloads them from the database.
Imports System.Data.SqlClient

Namespace Relatorios
Partial Module Globals
    ''' <summary>
    ''' Nothing is returned; the result is the set of variables changed. A key absent from the table
    ''' leaves its variable with whatever value it already had, since nothing is reset before the
    ''' loop.
    ''' </summary>
    Public Sub GetAllConfig()
        Try
            Dim sSQL As String, Cmd As SqlCommand, daNotas As SqlDataAdapter, ds As DataSet, Rec As DataRow

            ' There is no ORDER BY, so row order is whatever the server returns. This matters only
            ' when the same name appears in more than one row, where the last row read wins.
            sSQL = "SELECT * FROM Parametros"
            Cmd = New SqlCommand(sSQL, Conexão)
            daNotas = New SqlDataAdapter(Cmd)
            ds = New DataSet
            ' Fill opens Conexão itself if it is closed and closes it again afterwards; a
            ' connection that was already open stays open.
            daNotas.Fill(ds, "Parametros")

            'leitura
            For Each Rec In ds.Tables("Parametros").Rows
                ' Every test below runs for every row, so a row only changes the variable whose
                ' key equals its name, and rows whose name matches no key are ignored. For
                ' example, a row with column 0 " NOME " and column 2 "  Loja  " sets nomeemp to
                ' "Loja". A null name becomes an empty string through ToString and matches
                ' nothing, and a null value stores an empty string in a text setting.
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "nome" Then nomeemp = LTrim(RTrim(Rec(2).ToString))
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "telefone1" Then telemp = LTrim(RTrim(Rec(2).ToString))
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "e-mail" Then emailemp = LTrim(RTrim(Rec(2).ToString))
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "endereco" Then endemp = LTrim(RTrim(Rec(2).ToString))
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "cep" Then cepemp = LTrim(RTrim(Rec(2).ToString))
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "numero" Then numero = LTrim(RTrim(Rec(2).ToString))
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "logo" Then logo = LTrim(RTrim(Rec(2).ToString))
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "uf" Then uf = LTrim(RTrim(Rec(2).ToString))
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "municipio" Then municipio = LTrim(RTrim(Rec(2).ToString))
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "cabecalho" Then cabecalho = LTrim(RTrim(Rec(2).ToString))

                'parametros
                'impostos
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "imposto" Then imposto = If(IsNumeric(Rec(2)), Rec(2), 0)
                ' Numeric settings take the untrimmed column 2 value when IsNumeric accepts it and
                ' fall back to 0 otherwise, so a value of "abc" or a null cell sets frete to 0
                ' instead of raising an error. The accepted value is then converted to the type of
                ' the target variable.
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "frete" Then frete = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "montagem" Then montagem = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "comissao" Then comissao = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "rt" Then rt = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "adicional" Then adicional = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "desconto" Then desconto = If(IsNumeric(Rec(2)), Rec(2), 0)
                ' Some setting names differ from the variable they fill: multiplicador sets
                ' Markup, and further down expmed sets tipoexp, refilarsobras sets refsobras,
                ' lsobramin sets sobramin and lcortemin sets cortemin.
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "multiplicador" Then Markup = If(IsNumeric(Rec(2)), Rec(2), 0)
                'Textos
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "cabecalho" Then cabecalho = LTrim(RTrim(Rec(2).ToString))
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "obs" Then obs = LTrim(RTrim(Rec(2).ToString))
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "iniciais" Then iniciais = LTrim(RTrim(Rec(2).ToString))
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "numseq" Then numseq = If(IsNumeric(Rec(2)), Rec(2), 0)
                ' expmed is stored as trimmed text, not passed through the numeric fallback,
                ' unlike numseq just above it.
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "expmed" Then tipoexp = LTrim(RTrim(Rec(2).ToString))
                'peças
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "precochapas" Then precochapas = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "ocultarpreco" Then ocultarpreco = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "codigo2" Then codigo2 = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "maodeobra" Then maodeobra = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "embalagem" Then embalagem = If(IsNumeric(Rec(2)), Rec(2), 0)
                'tabela de usinagem de peças
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "serra" Then serra = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "rx" Then rx = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "ry" Then ry = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "uniareas" Then uniareas = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "maqhoriz" Then maqhoriz = If(IsNumeric(Rec(2)), Rec(2), 0)
                'Orçamento
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "inicortes" Then inicortes = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "fases" Then fases = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "refilarsobras" Then refsobras = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "cobrarscorte" Then cobrarscorte = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "cobrarrefilo" Then cobrarrefilo = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "incluilista" Then incluilista = If(IsNumeric(Rec(2)), Rec(2), 0)
                'impressao
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "impcolor" Then impcolor = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "printsobras" Then printsobras = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "etiqadic" Then etiqadic = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "etiqadicqtd" Then etiqadicqtd = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "codebardig" Then codebardig = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "sombrearplano" Then sombrearplano = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "preenchersob" Then preenchersob = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "estiloborda" Then estiloborda = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "printlocal" Then printlocal = If(IsNumeric(Rec(2)), Rec(2), 0)


                If LTrim(RTrim(LCase(Rec(0).ToString))) = "tiposcorte" Then tiposcorte = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "valorscorte" Then valorscorte = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "uniareas" Then uniareas = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "maqhoriz" Then maqhoriz = If(IsNumeric(Rec(2)), Rec(2), 0)

                'tabela de usinagem de peças
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "cobrarscolagem" Then cobrarscolagem = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "somardespcol" Then somardespcol = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "tiposcolagem" Then tiposcolagem = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "valorscolagem" Then valorscolagem = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "cobrarsusinagem" Then cobrarsusinagem = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "tiposusinagem" Then tiposusinagem = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "valorsusinagem" Then valorsusinagem = If(IsNumeric(Rec(2)), Rec(2), 0)

                If LTrim(RTrim(LCase(Rec(0).ToString))) = "lsobramin" Then sobramin = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "lcortemin" Then cortemin = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "custom2" Then custom2 = If(IsNumeric(Rec(2)), Rec(2), 0)

                If LTrim(RTrim(LCase(Rec(0).ToString))) = "custohora" Then custohora = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "tmodulo" Then tmodulo = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "tm2" Then tm2 = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "tporta" Then tporta = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "tgaveta" Then tgaveta = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "tipocalc" Then tipocalc = If(IsNumeric(Rec(2)), Rec(2), 0)

                If LTrim(RTrim(LCase(Rec(0).ToString))) = "ganhom2" Then ganhom2 = If(IsNumeric(Rec(2)), Rec(2), 0)
                If LTrim(RTrim(LCase(Rec(0).ToString))) = "ganhohora" Then ganhohora = If(IsNumeric(Rec(2)), Rec(2), 0)

            Next
        Catch ex As System.Exception
            ' Any exception, whether from the query, the fill or converting a value to its
            ' variable's type, lands here. The user sees the message and the routine returns
            ' without rethrowing, so rows processed before the failure keep their new values while
            ' later rows are not applied.
            MsgBox(ex.Message & "  Erro ao ler dados em config")
        End Try
    End Sub
End Module
End Namespace
