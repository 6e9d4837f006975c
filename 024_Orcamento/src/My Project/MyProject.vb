Namespace Orcamento.Quarovia.My

    ''' <summary>
    ''' Within namespace Orcamento, "My" names Orcamento.My, which holds the Friend members of the
    ''' referenced projects (RootNamespace Orcamento). This namespace, found first from the code of
    ''' Orcamento.Quarovia, gives that code this project's own My.Application (and My.Resources).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module MyProject

        Friend ReadOnly Property Application As Global.My.MyApplication
            Get
                Return Global.My.MyProject.Application
            End Get
        End Property

    End Module
End Namespace
