' Holds the data of one accounting posting as plain properties behind ILancamentoCtbQE. Only the
' credit account, the debit account and the posting type are overridable, so they are the only
' parts the subclasses change. CreditoCtbQE keeps a credit account and reports no debit account,
' DebitoCtbQE does the reverse, and each reports its own posting type. All other fields, including
' both linked accounts, behave the same in every class.
Imports calviFen.IntegracaoContabil.Contabilidade.[Interface]

Namespace Contabilidade

    ''' <summary>
    ''' Entry of the ledger batch. A plain entry has no posting type (Indefinido), so LctoCtbQE refuses
    ''' it; the subclasses fix the type and which accounts they keep.
    ''' </summary>
    Public Class LancamentoCtbQE
        Implements ILancamentoCtbQE

        Public Property Cd_Chave As String Implements ILancamentoCtbQE.Cd_Chave
        ''' <summary>
        ''' Overridable so that a subclass can drop the credit account it does not use; every
        ''' assignment, object initialisers included, goes through the override.
        ''' </summary>
        Public Overridable Property Cd_Conta_Credito As String Implements ILancamentoCtbQE.Cd_Conta_Credito
        ''' <summary>
        ''' The linked accounts are not overridable, so a credit or debit entry keeps both of them,
        ''' unlike the main accounts above.
        ''' </summary>
        Public Property Cd_Conta_Credito_Vinculada As String Implements ILancamentoCtbQE.Cd_Conta_Credito_Vinculada
        Public Property cdContaDebitoVinculada As String Implements ILancamentoCtbQE.cdContaDebitoVinculada
        ''' <summary>
        ''' Overridable for the same reason as the credit account: DebitoCtbQE keeps it and
        ''' CreditoCtbQE discards it.
        ''' </summary>
        Public Overridable Property Cd_Conta_Debito As String Implements ILancamentoCtbQE.Cd_Conta_Debito
        Public Property Cd_Empresa As Integer Implements ILancamentoCtbQE.Cd_Empresa
        Public Property Cd_Empresa_Mivorio As Integer Implements ILancamentoCtbQE.Cd_Empresa_Mivorio
        Public Property Cd_Entidade As Integer Implements ILancamentoCtbQE.Cd_Entidade
        Public Property Cd_Filial As Integer Implements ILancamentoCtbQE.Cd_Filial
        Public Property Cd_Filial_Mivorio As Integer Implements ILancamentoCtbQE.Cd_Filial_Mivorio
        Public Property Cd_Historico As String Implements ILancamentoCtbQE.Cd_Historico
        Public Property Cd_Historico_Vinculado As String Implements ILancamentoCtbQE.Cd_Historico_Vinculado
        Public Property Cd_Id As Long Implements ILancamentoCtbQE.Cd_Id
        Public Property Cd_Item_Parcela As Integer Implements ILancamentoCtbQE.Cd_Item_Parcela
        Public Property Cd_Lancamento As Long Implements ILancamentoCtbQE.Cd_Lancamento
        Public Property Cd_Origem As Integer Implements ILancamentoCtbQE.Cd_Origem
        Public Property Cd_Usuario As Integer Implements ILancamentoCtbQE.Cd_Usuario
        Public Property Cd_UsuarioAt As Integer Implements ILancamentoCtbQE.Cd_UsuarioAt
        Public Property Ds_Complemento As String Implements ILancamentoCtbQE.Ds_Complemento
        Public Property Ds_Complemento_Historico As String Implements ILancamentoCtbQE.Ds_Complemento_Historico
        Public Property Ds_Conta_Credito As String Implements ILancamentoCtbQE.Ds_Conta_Credito
        Public Property Ds_Conta_Debito As String Implements ILancamentoCtbQE.Ds_Conta_Debito
        Public Property ContaContabilDebitoImposto As Boolean Implements ILancamentoCtbQE.ContaContabilDebitoImposto
        Public Property Ds_Empresa As String Implements ILancamentoCtbQE.Ds_Empresa
        Public Property Ds_Entidade As String Implements ILancamentoCtbQE.Ds_Entidade
        Public Property Ds_Historico As String Implements ILancamentoCtbQE.Ds_Historico
        Public Property Ds_Referente As String Implements ILancamentoCtbQE.Ds_Referente
        Public Property Ds_Texto As String Implements ILancamentoCtbQE.Ds_Texto
        Public Property Dt_Atualizacao As Date Implements ILancamentoCtbQE.Dt_Atualizacao
        Public Property Dt_Cadastro As Date Implements ILancamentoCtbQE.Dt_Cadastro
        Public Property Dt_Lancamento As Date Implements ILancamentoCtbQE.Dt_Lancamento
        Public Property Nr_Cheque As String Implements ILancamentoCtbQE.Nr_Cheque
        Public Property Nr_Documento As String Implements ILancamentoCtbQE.Nr_Documento
        Public Property Nr_Parcela As Integer Implements ILancamentoCtbQE.Nr_Parcela
        Public Property Nr_Parcelas As Integer Implements ILancamentoCtbQE.Nr_Parcelas
        Public Property ValorCotacao As Decimal Implements ILancamentoCtbQE.ValorCotacao
        Public Property Vl_Lancamento As Decimal Implements ILancamentoCtbQE.Vl_Lancamento
        Public Property X_Ativo As Boolean Implements ILancamentoCtbQE.X_Ativo
        Public Property X_Cheque As Boolean Implements ILancamentoCtbQE.X_Cheque
        Public Property X_Complemento As Boolean Implements ILancamentoCtbQE.X_Complemento
        Public Property X_Documento As Boolean Implements ILancamentoCtbQE.X_Documento
        Public Property X_Entidade As Boolean Implements ILancamentoCtbQE.X_Entidade
        Public Property X_Parcela As Boolean Implements ILancamentoCtbQE.X_Parcela
        Public Property Cotacao As Boolean Implements ILancamentoCtbQE.Cotacao
        Public Property X_Usa_Observacao_Complemento As Boolean Implements ILancamentoCtbQE.X_Usa_Observacao_Complemento
        Public Property X_Usa_Observacao_Complemento_Lancamento_Diario As Boolean Implements ILancamentoCtbQE.X_Usa_Observacao_Complemento_Lancamento_Diario
        Public Property X_Usa_Observacao_Nota As Boolean Implements ILancamentoCtbQE.X_Usa_Observacao_Nota
        Public Property X_Referente As Boolean Implements ILancamentoCtbQE.X_Referente
        Public Property X_UtilizarSeparadorDados As Boolean Implements ILancamentoCtbQE.X_UtilizarSeparadorDados

        ''' <summary>
        ''' Callers that need a credit or debit must use a subclass; the base class is the only one
        ''' reporting Indefinido.
        ''' </summary>
        Public Overridable ReadOnly Property TipoLancamento As TipoDeLancamento Implements ILancamentoCtbQE.TipoLancamento
            Get
                Return TipoDeLancamento.Indefinido
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Credit-only entry: the credit account passes through unchanged, and the debit account is
    ''' forced to Nothing both on read and on write.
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

        ''' <summary>
        ''' The getter ignores storage entirely, so a debit account assigned through the base
        ''' interface still reads back as Nothing.
        ''' </summary>
        Public Overrides Property Cd_Conta_Debito As String
            Get
                Return Nothing
            End Get
            Set(value As String)
                ' The incoming value is discarded, and only Nothing reaches the base storage.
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
    ''' Debit-only entry: the mirror of CreditoCtbQE, keeping the debit account and discarding the
    ''' credit one.
    ''' </summary>
    Public Class DebitoCtbQE
        Inherits LancamentoCtbQE

        ''' <summary>
        ''' The getter reads the base storage, but the setter below only ever writes Nothing there,
        ''' so this reads as Nothing in practice.
        ''' </summary>
        Public Overrides Property Cd_Conta_Credito As String
            Get
                Return MyBase.Cd_Conta_Credito
            End Get
            Set(value As String)
                ' Any credit account given to a debit entry is dropped; for example, setting
                ' "1.1.01" leaves the stored value as Nothing.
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
