' Example for 004_FennoVan's FrmAce ("Acessórios") and FrmDown, which a plug-in command not in the
' repository opens: as that command would, it makes a drawing active (argument 1: a drawing file of
' the AutoCAD stand-in, else a new drawing), fills the Local, Cloud and SketchUp tabs and opens the
' dialog; further arguments answer the drawing's prompts (Inserir on a SketchUp model asks for the
' insertion point). Afterwards it prints the variables Inserir left (diracessorio, acessorio) and
' what it queued for AutoCAD (a SketchUp model goes to AutoCAD's IMPORT, which nothing here runs),
' and saves the drawing (argument 1, else Acessorios.dwg). "down <link> <folder>" opens FrmDown instead,
' which fetches the picture at link into folder\img.jpg.
Module Program
    <System.STAThread()>
    Sub Main(args As String())
        If args.Length = 3 AndAlso args(0) = "down" Then
            Dim baixar As New FennoVan.FrmDown()
            baixar.link = args(1)
            baixar.whereToSave = args(2)
            baixar.ShowDialog()
            Return
        End If
        Dim acad = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager
        Dim doc = If(args.Length > 0, acad.Open(args(0)), acad.Add(""))
        For i = 1 To args.Length - 1
            doc.Editor.Answers.Enqueue(args(i))
        Next
        Dim tela As New FennoVan.FrmAce()
        AddHandler tela.Shown, Sub()
                                   tela.AddListaLocal()
                                   tela.AddListaNuvem()
                                   tela.AddListaSkp()
                               End Sub
        tela.ShowDialog()
        Console.WriteLine("diracessorio = " & Orcamento.AcadFunctions.LerVar("diracessorio"))
        Console.WriteLine("acessorio = " & Orcamento.AcadFunctions.LerVar("acessorio"))
        For Each comando In doc.PendingCommands
            Console.WriteLine("queued for AutoCAD, no handler here: " & comando)
        Next
        doc.Database.SaveAs(If(args.Length > 0, args(0), "Acessorios.dwg"), Autodesk.AutoCAD.DatabaseServices.DwgVersion.Current)
    End Sub
End Module
