Namespace nMivorioTributario

    Partial Public Class Integracao_Mivorio_Tributario

        ' The service's other SOAP headers, as the designer of frmManutencaoTabelasContabeis sets them.
        Public Property Classe_Historico_ContabilValue As Classe_Historico_Contabil
        Public Property Classe_Lancamentos_ContabeisValue As Classe_Lancamentos_Contabeis
        Public Property Classe_PessoaValue As Classe_Pessoa

    End Class

End Namespace
