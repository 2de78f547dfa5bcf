' Describes a payment-settlement record and the operations run on it. It carries an installment's
' identifiers, dates and Double amounts, a list of cost splits whose type comes from the imported
' ImportacaoDados namespace, and an ITipoBaixa. Both methods take an IBaixa argument instead of
' acting on the instance, and the interface sets no order between them.
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor.ImportacaoDados

Public Interface IBaixa

    Property Cd_Importacao As Integer
    Property Cd_Id As Integer
    Property Cd_Lancamento As Integer
    Property Nr_Documento As Integer
    Property Nr_Parcela As Integer
    Property Cd_Item As Integer
    Property Cd_Empresa As Integer
    Property Cd_Filial As Integer
    Property Cd_Historico As Integer
    Property Cd_Conta_Corrente As Integer
    Property CodigoTabelaContabil As Integer
    Property Cd_Moeda As Integer
    Property Cd_Usuario As Integer
    Property Cd_UsuarioAt As Integer
    Property Cd_Usuario_Conciliacao As Integer
    Property Dt_Vencimento As Date
    Property Dt_Pagamento As Date
    Property Dt_Conciliacao As Date
    Property Dt_Conciliacao_Server As Date
    Property Dt_Cadastro As Date
    Property Dt_Atualizacao As Date
    Property Nr_Cheque As Integer
    ''' <summary>
    ''' Money values are Double, so binary rounding can leave tiny residues; compare them after
    ''' rounding or with a tolerance.
    ''' </summary>
    Property Vl_Parcela As Double
    Property Vl_Pagamento As Double
    Property Vl_Juro As Double
    Property Vl_Desconto As Double
    Property Vl_Variacao As Double
    Property Vl_Saldo As Double
    Property Vl_Total_Pago As Double
    Property Cd_Conta_Contabil As Integer
    Property Ds_Complemento As String
    Property Vl_Cotacao As Double
    Property Ds_Especie As String
    Property Ds_Obs As String
    Property Cd_Origem_Dados As Integer
    Property Cd_Lancamento_Origem As Integer
    Property Cd_Usuario_Autorizou As Integer
    Property Vl_Multa As Double
    Property Cd_Forma_Pagamento As Integer
    Property Cd_CentroCusto As Integer
    Property Cd_ContaGerencial As Integer
    Property DesdobramentosCustos As List(Of ImportacaoDesdobramentoCustos)

    Property Cd_Identificador As Integer

    Property TipoDeBaixa As ITipoBaixa

    ''' <summary>
    ''' Same signature as IBaixarFinanceiro.BaixarFinanceiro, though IBaixa does not inherit that
    ''' interface.
    ''' </summary>
    Function BaixarFinanceiro(LancamentoDeBaixa As IBaixa) As Boolean

    Sub GerarLancamentoContabil(LancamentoDeBaixa As IBaixa)

End Interface
