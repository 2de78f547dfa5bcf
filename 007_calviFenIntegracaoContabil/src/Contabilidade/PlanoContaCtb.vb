' Two account-plan classes that only fix the entity type reported by TipoDaEntidade, one customer
' and one supplier; everything else is inherited from PlanoEspecCtaCtb.
Namespace Contabilidade
    Public Class PlanoEspecCtaCtbCliente
        Inherits PlanoEspecCtaCtb

        Public Overrides ReadOnly Property TipoDaEntidade As TipoDeEntidade
            Get
                Return TipoDeEntidade.Cliente
            End Get
        End Property

    End Class

    Public Class PlanoEspecCtaCtbFornecedor
        Inherits PlanoEspecCtaCtb

        Public Overrides ReadOnly Property TipoDaEntidade As TipoDeEntidade
            Get
                Return TipoDeEntidade.Fornecedor
            End Get
        End Property

    End Class
End Namespace
