' Example for 008_quadrosdemedidas, dialogs that a plug-in command not in the repository opens: as
' that command would, it makes a drawing active (a new one), sets the values the dialog reads (the
' drawing's LISP variables: measures, options, picture names, table name), opens the dialog named by
' the argument (MeasureForm, CabinetMeasuresForm, Form1, Form2 or MeasureForm2; MeasureForm if none)
' and prints the variables after it closes (OK writes them back, Cancel leaves them).
Module Program
    <System.STAThread()>
    Sub Main(args As String())
        Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Add("")
        Dim valores = {"largura=600", "profundidade=550", "altura=720", "base=100", "gav=3", "qtdg=2", "ngav=3",
                       "textolabel6=Gavetas", "textolabel7=Prateleiras", "vidro=0", "rodizio=1", "cuba=0", "ilha=0",
                       "gab2=1", "correr=0", "pingadeira=1", "atalho=g2g", "tabelanet=Cozinha padrao"}
        For Each v In valores
            Orcamento.AcadFunctions.EscreveVar(v.Split("="c)(0), v.Split("="c)(1))
        Next
        For i = 1 To 12
            Orcamento.AcadFunctions.EscreveVar("imagem" & i.ToString("00"), "medida.png")
        Next
        Dim nome = If(args.Length > 0, args(0), "MeasureForm")
        Dim dialogo = CType(Activator.CreateInstance(GetType(quadros_de_medidas.MeasureForm).Assembly.GetType("quadros_de_medidas." & nome)), System.Windows.Forms.Form)
        dialogo.ShowDialog()
        For Each v In valores
            Console.WriteLine(v.Split("="c)(0) & " = " & Orcamento.AcadFunctions.LerVar(v.Split("="c)(0)))
        Next
    End Sub
End Module
