' Example for 017_Orcamento's Atualiza, a class that nothing in the repository creates: as its
' caller would, it copies the database's Chapas, Revestimento and Fitas into the materiais table
' of the cutting program's cadastro.mdb (C:\Program Files (x86)\DomusCAD20C or DomusCADC).
Module Program
    <System.STAThread()>
    Sub Main()
        Dim atualiza As New Orcamento.Atualiza()
        atualiza.Atualizar()
    End Sub
End Module
