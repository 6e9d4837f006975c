Imports System.Data.SqlClient

''' <summary>The database tools 025 SetUpdateDb and 018 FixDb, run as programs on a database of
''' their own, and the SQL Server rules of the data stand-in that their jobs rest on.</summary>
<TestFixture>
Public Class DataTests
    ''' <summary>
    ''' Per-test temporary data folder. Prepare creates it and CleanUp deletes it recursively.
    ''' </summary>
    Private folder As String
    ''' <summary>
    ''' Value of ORCAMENTO_DATA before the test. CleanUp puts it back so tests that run later see
    ''' the same environment.
    ''' </summary>
    Private oldData As String
    ''' <summary>
    ''' One connection shared by every Run call and by the last test. Run closes and reopens it
    ''' before each statement.
    ''' </summary>
    Private conexão As SqlConnection

    <SetUp>
    Public Sub Prepare()
        ' The "N" format gives 32 hex digits with no hyphens. Each test gets its own folder, so
        ' the recursive delete in CleanUp removes only this test's files.
        folder = Path.Combine(Path.GetTempPath(), "datatests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        oldData = Environment.GetEnvironmentVariable("ORCAMENTO_DATA")
        ' This sets the variable for the test process itself. Start also writes it into the child
        ' program's environment.
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", folder)
        conexão = New SqlConnection("Data Source=(local); Initial Catalog=C:\Orcamento\Orcamento.mdf;Integrated Security=True")
    End Sub

    <TearDown>
    Public Sub CleanUp()
        ' The connection is closed before the folder is deleted, and the variable is restored in
        ' between, so the next test starts from the old value.
        conexão.Close()
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", oldData)
        Directory.Delete(folder, True)
    End Sub

    Private Function Run(sql As String, ParamArray values() As Object) As Object
        ' Open throws on a connection that is already open, so closing first lets Run be called
        ' again and again. It also covers the case where an earlier command failed.
        conexão.Close()
        conexão.Open()
        Dim cmd As New SqlCommand(sql, conexão)
        For i = 0 To values.Length - 1
            ' AddWithValue takes the SQL type from the .NET type, so strings are sent as nvarchar.
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return If(sql.StartsWith("SELECT"), cmd.ExecuteScalar(), cmd.ExecuteNonQuery())
    End Function

    ''' <summary>Starts a program as the README does (from its DomusCAD output folder) on this test's data folder.</summary>
    Private Function Start(project As String, exe As String) As Process
        ' Climbs from the test assembly's folder through its parents until one contains the
        ' project folder. If no parent has it, dir becomes Nothing past the root, and Path.Combine
        ' throws ArgumentNullException.
        Dim dir = TestContext.CurrentContext.TestDirectory
        While Not Directory.Exists(Path.Combine(dir, project))
            dir = Path.GetDirectoryName(dir)
        End While
        ' The program runs under mono. Its path is wrapped in quotes so a path with spaces reaches
        ' mono as one argument.
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(dir, project, "src", "bin", "DomusCAD", exe) & """")
        ' UseShellExecute must be False for the EnvironmentVariables set below to reach the child
        ' process.
        info.UseShellExecute = False
        info.WorkingDirectory = folder
        info.EnvironmentVariables("ORCAMENTO_DATA") = folder
        ' MONO_IOMAP=all makes Mono's file access ignore case and accept backslash paths.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(info)
    End Function

    <Test>
    Public Sub SetUpdateDbRecreatesMissingTablesAndSeeds()
        ' Removes two tables, leaves only RX in Parametros with a changed value, and adds a Portas
        ' row of its own. The asserts below then tell which tables the tool rebuilds and which it
        ' keeps.
        Run("DROP TABLE categorias")
        Run("DROP TABLE Temp")
        Run("DELETE FROM Parametros WHERE Codigo <> 'RX'")
        Run("UPDATE Parametros SET Valor = '7' WHERE Codigo = 'RX'")
        Run("INSERT INTO Portas (Codigo,Descricao,Tipo,Valor,img) VALUES ('MINHA','Minha porta','1','12.5','')")

        Using p = Start("025_SetUpdateDb", "SetUpdateDb.exe")
            ' WaitForExit returns False if the program still runs after 60 s, and then the assert
            ' fails. Disposing the Process object does not end the program.
            Assert.IsTrue(p.WaitForExit(60000), "Update DB did not close")
        End Using

        Assert.AreEqual(29, Run("SELECT COUNT(*) FROM categorias"))
        Assert.AreEqual("Chapas", Run("SELECT Codigo FROM categorias WHERE ID = '0'"))
        ' ID 28 is the last of 29 rows numbered from 0. An exact match with "Outros" fails if a
        ' trailing line feed stayed in the name.
        Assert.AreEqual("Outros", Run("SELECT Codigo FROM categorias WHERE ID = '28'"), "no line feed kept in the names")
        Assert.AreEqual(72, Run("SELECT COUNT(*) FROM Parametros"))
        ' RX back at "10" instead of the "7" written above shows the table was rebuilt rather than
        ' kept.
        Assert.AreEqual("10", Run("SELECT Valor FROM Parametros WHERE Codigo = 'RX'"), "Parametros rebuilt")
        Assert.AreEqual(0, Run("SELECT COUNT(*) FROM Temp"))
        ' The count of 5 includes the MINHA row, so the existing Portas table and its rows were
        ' left in place.
        Assert.AreEqual(5, Run("SELECT COUNT(*) FROM Portas"), "an existing Portas is kept")
    End Sub

    <Test>
    Public Sub SetUpdateDbRebuildsPortasOfTheOlderLayout()
        ' Portas with the 16 columns before qtd, and a row of its own: made again with 17 and seeded.
        Run("DROP TABLE Portas")
        ' The older layout: 16 columns, with no qtd.
        Run("CREATE TABLE Portas (Codigo nchar(10),Descricao nchar(50),Tipo nchar(30),Valor numeric(18,2),img nvarchar(max),chapa nvarchar(30),revex nvarchar(30),revin nvarchar(30),b1 nvarchar(30),b2 nvarchar(30),b3 nvarchar(30),b4 nvarchar(30),dwg nvarchar(max),pux nvarchar(max),pos nchar(10),trav nvarchar(30))")
        Run("INSERT INTO Portas (Codigo,Descricao,Tipo,Valor,img) VALUES ('MINHA','Minha porta','1','12.5','')")

        Using p = Start("025_SetUpdateDb", "SetUpdateDb.exe")
            Assert.IsTrue(p.WaitForExit(60000), "Update DB did not close")
        End Using

        ' Both counts are 4, and the first excludes MINHA. So after the rebuild every row has qtd
        ' = 1 and the row of its own is gone.
        Assert.AreEqual(4, Run("SELECT COUNT(*) FROM Portas WHERE qtd = 1 AND Codigo <> 'MINHA'"))
        Assert.AreEqual(4, Run("SELECT COUNT(*) FROM Portas"))
    End Sub

    <Test>
    Public Sub FixDbMovesPecasToBackupAndCopiesEachKeyOnce()
        ' The second row repeats the first key and differs only in case and trailing spaces. The
        ' server's comparison treats that as the same key.
        Run("INSERT INTO Pecas (NomeTabela,tipo,Peça,NomePeca,Movel,EnderecoEspessura,Material,Valor,RevestimentoExt,RevestimentoInt,FitaEsq,FitaAcima,FitaDir,FitaAbaixo,Outros) VALUES ('cozinha','INF','lateral','Lateral','BALCAO',1,'MDF15','10.5','REV','REV','F1','F2','F3','F4',2)")
        Run("INSERT INTO Pecas (NomeTabela,tipo,Peça,NomePeca,Material,RevestimentoExt,RevestimentoInt,FitaEsq,FitaAcima,FitaDir,FitaAbaixo,Outros) VALUES ('cozinha  ','inf','LATERAL','Repetida','MDF18','','','','','','',0)")
        ' The total counts every row, including any already in Pecas, so the expected values below
        ' are relative to it.
        Dim rows = CInt(Run("SELECT COUNT(*) FROM Pecas"))

        ' The program ends on a "Proceso terminado!" box: wait for the copy, then close it.
        Using p = Start("018_FixDb", "FixDb.exe")
            ' Polls up to 120 times with 500 ms waits, about 60 s in all. The program ends only
            ' after its box is closed, so a drop to rows - 1 is the sign that the copy is done. A
            ' query that fails while the table is being rebuilt is ignored and retried.
            Dim done = False
            For i = 1 To 120
                If p.WaitForExit(500) Then Exit For
                Try
                    done = CInt(Run("SELECT COUNT(*) FROM Pecas")) = rows - 1
                Catch ex As SqlException
                End Try
                If done Then Exit For
            Next
            ' The program is left waiting on its box, so it is killed once the copy is seen or the
            ' time runs out.
            If Not p.HasExited Then p.Kill()
        End Using

        ' The backup keeps every original row, the repeated key included.
        Assert.AreEqual(rows, Run("SELECT COUNT(*) FROM Pecas_bkp"))
        Assert.AreEqual(rows - 1, Run("SELECT COUNT(*) FROM Pecas"), "the repeated key is copied once")
        ' The first row inserted is the one kept for the repeated key.
        Assert.AreEqual("Lateral", Run("SELECT NomePeca FROM Pecas WHERE NomeTabela = 'cozinha' AND Peça = 'lateral'"))
        Assert.AreEqual("F4", Run("SELECT FitaAbaixo FROM Pecas WHERE NomeTabela = 'cozinha'"))
        ' RevestimentoExt comes back empty and Movel null, although the source row held REV and
        ' BALCAO. The copy does not carry those two values.
        Assert.AreEqual("", Run("SELECT RevestimentoExt FROM Pecas WHERE NomeTabela = 'cozinha'"))
        Assert.AreEqual(DBNull.Value, Run("SELECT Movel FROM Pecas WHERE NomeTabela = 'cozinha'"))
    End Sub

    <Test>
    Public Sub TextComparisonsIgnoreCaseAndTrailingSpaces()
        ' The code is stored with trailing spaces and mixed case.
        Run("INSERT INTO Parametros (Codigo, Valor) VALUES (@p0, '3')", "Serra2   ")
        ' The trimmed column is matched with an uppercase parameter, so the match rests on a
        ' case-insensitive collation.
        Assert.AreEqual("3", Run("SELECT Valor FROM Parametros WHERE LTRIM(RTRIM([Codigo]))=@p0", "SERRA2"))
        ' Plain equality with lowercase text and no trimming still matches, because the comparison
        ' ignores both case and trailing spaces.
        Assert.AreEqual("3", Run("SELECT Valor FROM dbo.[Parametros] WHERE Codigo = 'serra2'"))
        ' LIKE with % on both sides matches the parameter anywhere inside the code.
        Assert.AreEqual("3", Run("SELECT Valor FROM Parametros WHERE Codigo LIKE '%' + @p0 + '%'", "ERRA2"))
    End Sub

    <Test>
    Public Sub DuplicateKeyRaisesSqlException()
        ' The price is sent as the string "12.5", and the server converts it to the numeric
        ' column.
        Run("INSERT INTO Materiais (Codigo, Preco) VALUES (@p0, @p1)", "MDF15", "12.5")
        ' "mdf15 " collides with "MDF15" because the key comparison ignores case and trailing
        ' spaces.
        Dim ex = Assert.Throws(Of SqlException)(Sub() Run("INSERT INTO Materiais (Codigo) VALUES (@p0)", "mdf15 "))
        Assert.AreEqual(-2146232060, ex.HResult)
        ' The value reads back as Decimal 12.5, so the failed insert left the first row unchanged.
        Assert.AreEqual(12.5D, Run("SELECT Preco FROM Materiais"))
    End Sub

    <Test>
    Public Sub MissingTableIsError208AndSelectCountsMinusOne()
        ' Through Run this SELECT goes to ExecuteScalar, and a missing table throws with Number
        ' 208.
        Dim ex = Assert.Throws(Of SqlException)(Sub() Run("SELECT * FROM maquinas WHERE [ativado]='1'"))
        Assert.AreEqual(208, ex.Number)
        ' A fresh open connection for the command below, which does not go through Run.
        conexão.Close()
        conexão.Open()
        ' ExecuteNonQuery reports rows affected only for INSERT, UPDATE and DELETE, so a SELECT
        ' gives -1. Run therefore sends SELECTs to ExecuteScalar.
        Assert.AreEqual(-1, New SqlCommand("SELECT * FROM Portas", conexão).ExecuteNonQuery())
    End Sub
End Class
