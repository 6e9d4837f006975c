Imports Autodesk.AutoCAD.ApplicationServices

' What the AJU command of the plug-in does (the command is not in the repository) before it opens
' "Ajustes de Medidas": the drawing's LISP variables hold the settings, and domuscadtemp.txt in the
' program folder names the module table the user works in. Then the dialog opens; after it closes
' the variables are printed as it left them. The codes and reference pictures ship with 019; the
' materials and tables are the user's (CMAT, LTAB).
' Run: cd <bin> && MONO_IOMAP=all LANG=pt_BR.UTF-8 mono CabinetConfiguratorExample.exe
' (database: ORCAMENTO_DATA or C:/Orcamento under the current folder, see stubs/Data).
Module Program

    <STAThread>
    Sub Main(args As String())
        Dim pasta As String = My.Application.Info.DirectoryPath
        File.WriteAllText(Path.Combine(pasta, "domuscadtemp.txt"), "domus")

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
