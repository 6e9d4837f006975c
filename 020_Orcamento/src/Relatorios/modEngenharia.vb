Namespace Relatorios
Module modEngenharia
    ''' <summary>
    ''' The Parametros tipocalc values under which the labour and additional percentages count
    ''' among the project's costs (CalcularValorFinal).
    ''' </summary>
    Public Enum TipoOperacao
        Manutencao = 0
        Novo_Cliente = 1
        Novo_Cliente_Sem_Padronagem = 2
    End Enum
End Module
End Namespace
