Namespace Contabilidade
    ''' <summary>
    ''' Credit-side entry that keeps only the credit account. The debit account always reads
    ''' Nothing, and any assignment stores Nothing, so setting it is silently ignored.
    ''' </summary>
    Public Class CreditoCtbQE
        Inherits LancamentoCtbQE

        Public Overrides Property Cd_Conta_Credito As String
            Get
                Return MyBase.Cd_Conta_Credito
            End Get
            Set(value As String)
                MyBase.Cd_Conta_Credito = value
            End Set
        End Property

        Public Overrides Property Cd_Conta_Debito As String
            Get
                Return Nothing
            End Get
            Set(value As String)
                MyBase.Cd_Conta_Debito = Nothing
            End Set
        End Property

        Public Overrides ReadOnly Property TipoLancamento As TipoDeLancamento
            Get
                Return TipoDeLancamento.Credito
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Debit-side mirror of CreditoCtbQE. Assigning the credit account stores Nothing, leaving only
    ''' the debit account.
    ''' </summary>
    Public Class DebitoCtbQE
        Inherits LancamentoCtbQE

        Public Overrides Property Cd_Conta_Credito As String
            Get
                Return MyBase.Cd_Conta_Credito
            End Get
            Set(value As String)
                MyBase.Cd_Conta_Credito = Nothing
            End Set
        End Property

        Public Overrides Property Cd_Conta_Debito As String
            Get
                Return MyBase.Cd_Conta_Debito
            End Get
            Set(value As String)
                MyBase.Cd_Conta_Debito = value
            End Set
        End Property


        Public Overrides ReadOnly Property TipoLancamento As TipoDeLancamento
            Get
                Return TipoDeLancamento.Debito
            End Get
        End Property
    End Class


End Namespace
