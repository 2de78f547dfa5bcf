' Describes one line of an accounting entry: debit and credit account codes with linked
' counterparts and descriptions, company, branch and entity, history text with complement,
' document, cheque and installment numbers, value and exchange rate, audit dates and users, and
' boolean X_ flags. LctoCtbQE reads three of these members: TipoLancamento to pick the list a line
' goes into, Vl_Lancamento for its totals and Cd_Lancamento for its error messages.
Imports calviFen.IntegracaoContabil.Contabilidade

Namespace Contabilidade.Interface

    Public Interface ILancamentoCtbQE

#Region "Propriedades"

        Property Cd_Chave As String

        Property Cd_Conta_Credito As String
        Property Cd_Conta_Credito_Vinculada As String

        Property cdContaDebitoVinculada As String
        Property Cd_Conta_Debito As String

        Property Cd_Empresa As Integer
        Property Cd_Empresa_Mivorio As Integer
        Property Cd_Entidade As Integer
        Property Cd_Filial As Integer
        Property Cd_Filial_Mivorio As Integer
        Property Cd_Historico As String
        Property Cd_Historico_Vinculado As String
        Property Cd_Id As Long
        Property Cd_Item_Parcela As Integer
        ''' <summary>
        ''' Appears in the error texts LctoCtbQE builds when a line fails validation or removal.
        ''' </summary>
        Property Cd_Lancamento As Long
        Property Cd_Origem As Integer
        Property Cd_Usuario As Integer
        Property Cd_UsuarioAt As Integer
        Property Ds_Complemento As String
        Property Ds_Complemento_Historico As String
        Property Ds_Conta_Credito As String
        Property Ds_Conta_Debito As String
        Property ContaContabilDebitoImposto As Boolean

        Property Ds_Empresa As String
        Property Ds_Entidade As String
        Property Ds_Historico As String
        Property Ds_Referente As String
        Property Ds_Texto As String
        Property Dt_Atualizacao As Date
        Property Dt_Cadastro As Date
        Property Dt_Lancamento As Date
        Property Nr_Cheque As String
        Property Nr_Documento As String
        Property Nr_Parcela As Integer
        Property Nr_Parcelas As Integer
        Property ValorCotacao As Decimal
        ''' <summary>
        ''' The amount LctoCtbQE sums; for a Dobrado line it is counted in both the credit and the
        ''' debit totals.
        ''' </summary>
        Property Vl_Lancamento As Decimal

        Property X_Ativo As Boolean

        Property X_Cheque As Boolean

        Property X_Complemento As Boolean

        Property X_Documento As Boolean

        Property X_Entidade As Boolean

        Property X_Parcela As Boolean

        Property Cotacao As Boolean

        Property X_Usa_Observacao_Complemento As Boolean
        Property X_Usa_Observacao_Complemento_Lancamento_Diario As Boolean
        Property X_Usa_Observacao_Nota As Boolean
#End Region

#Region "Propriedades SomenteLeitura"

        ''' <summary>
        ''' The interface gives no setter, so callers of this contract cannot change the type;
        ''' LctoCtbQE accepts Dobrado, Credito and Debito and rejects Indefinido.
        ''' </summary>
        ReadOnly Property TipoLancamento As TipoDeLancamento
#End Region

        Property X_Referente As Boolean

        Property X_UtilizarSeparadorDados As Boolean

    End Interface

End Namespace
