Namespace Orcamento.EditaListaTabela.My

    ''' <summary>
    ''' Within namespace Orcamento, "My" names Orcamento.My, which holds the Friend members of the
    ''' referenced projects (RootNamespace Orcamento). This namespace, found first from the code of
    ''' Orcamento.EditaListaTabela, gives that code this project's own My.Application, My.Computer
    ''' and My.Resources.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module MyProject

        Friend ReadOnly Property Application As Global.My.MyApplication
            Get
                Return Global.My.MyProject.Application
            End Get
        End Property

        Friend ReadOnly Property Computer As Global.My.MyComputer
            Get
                Return Global.My.MyProject.Computer
            End Get
        End Property

    End Module
End Namespace

Namespace Orcamento.EditaListaTabela.My.Resources

    ''' <summary>The project's resources (Global.My.Resources), as the code of Orcamento.EditaListaTabela names them.</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Friend ReadOnly Property logo_new() As Global.System.Drawing.Bitmap
            Get
                Return Global.My.Resources.Resources.logo_new
            End Get
        End Property

        Friend ReadOnly Property image() As Global.System.Drawing.Bitmap
            Get
                Return Global.My.Resources.Resources.image
            End Get
        End Property

    End Module
End Namespace
