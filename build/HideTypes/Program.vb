Imports System.IO
Imports Mono.Cecil

Module Program
    ' args(0): folder of the framework's reference assemblies; args(1): output folder.
    Sub Main(args As String())
        Directory.CreateDirectory(args(1))
        ' Public types in the SqlClient and OleDb namespaces of System.Data.dll, and
        ' ServiceProcess types whose names start with ServiceController, are made non-public in
        ' copies of those assemblies.
        Hide(args, "System.Data.dll", Function(t) t.Namespace = "System.Data.SqlClient" OrElse t.Namespace = "System.Data.OleDb")
        Hide(args, "System.ServiceProcess.dll", Function(t) t.Namespace = "System.ServiceProcess" AndAlso t.Name.StartsWith("ServiceController"))
    End Sub

    Private Sub Hide(args As String(), file As String, hidden As Func(Of TypeDefinition, Boolean))
        Dim resolver As New DefaultAssemblyResolver()
        resolver.AddSearchDirectory(args(0))
        Using asm = AssemblyDefinition.ReadAssembly(Path.Combine(args(0), file), New ReaderParameters With {.AssemblyResolver = resolver})
            For Each t In asm.MainModule.Types
                ' Only top-level types of the main module are tested; clearing IsPublic leaves
                ' each matched type internal in the written copy.
                If t.IsPublic AndAlso hidden(t) Then t.IsPublic = False
            Next
            ' The copy is written under the same file name in the output folder.
            asm.Write(Path.Combine(args(1), file))
        End Using
    End Sub
End Module
