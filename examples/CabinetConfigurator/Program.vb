Imports Autodesk.AutoCAD.ApplicationServices

' What the AJU command of the plug-in does (the command is not in the repository): the drawing's
' LISP variables hold the settings, the program folder holds domuscadtemp.txt (module table),
' codigos.txt, corredicas3.txt, listaaju.txt and the reference pictures. Then "Ajustes de Medidas"
' opens; after it closes the variables are printed as it left them.
' Run: cd <bin> && MONO_IOMAP=all mono CabinetConfiguratorExample.exe
' (database: ORCAMENTO_DATA or C:/Orcamento under the current folder, see stubs/Data).
Module Program

    <STAThread>
    Sub Main(args As String())
        Dim pasta As String = My.Application.Info.DirectoryPath
        ' One placeholder picture stands for every reference picture the dialog loads.
        For Each nome As String In File.ReadAllLines(Path.Combine(pasta, "imagens.txt"))
            If Not File.Exists(Path.Combine(pasta, nome)) Then File.Copy(Path.Combine(pasta, "domuscad.jpg"), Path.Combine(pasta, nome))
        Next

        ' A database of one's own: some materials and the module table "cozinha" (a copy of domus),
        ' added once, on a database that has no materials yet.
        Using cn As New System.Data.SqlClient.SqlConnection("Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True")
            cn.Open()
            If CInt(New System.Data.SqlClient.SqlCommand("SELECT COUNT(*) FROM Materiais", cn).ExecuteScalar()) = 0 Then
                For Each sql As String In File.ReadAllLines(Path.Combine(pasta, "exemplo.sql"))
                    If sql.Trim <> "" Then Call New System.Data.SqlClient.SqlCommand(sql, cn).ExecuteNonQuery()
                Next
            End If
        End Using

        Dim doc As Document = Application.DocumentManager.Add("")
        Dim chaves As New List(Of String)
        For Each linha As String In File.ReadAllLines(Path.Combine(pasta, "variaveis.txt"))
            Dim par() As String = linha.Split("="c)
            If par.Length = 2 Then
                doc.SetLispSymbol(par(0), par(1))
                chaves.Add(par(0))
            End If
        Next

        System.Windows.Forms.Application.EnableVisualStyles()
        Dim frm As New CabinetConfigurator.DataEntryForm
        frm.ShowDialog()

        For Each chave As String In chaves.Concat({"ntela", "espessura"})
            Console.WriteLine(chave & " = " & Convert.ToString(doc.GetLispSymbol(chave)))
        Next
    End Sub

End Module
