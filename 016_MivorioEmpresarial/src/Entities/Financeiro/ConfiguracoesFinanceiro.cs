using Mivorio.Empresarial.Entities.Financeiro.Enumeradores;

namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>The branch's finance settings (TBL_FINANCEIRO_CONFIGURACOES) the screens read.</summary>
    public class ConfiguracoesFinanceiro
    {
        public int CodigoEmpresa { get; set; }
        public int CodigoFilial { get; set; }

        /// <summary>How a document's instalments are recalculated (NR_METODO_RECALCULAR_PARCELAS); 1 asks before.</summary>
        public int CodigoMetodoRecalculoParcelas { get; set; }

        public ModoConferenciaCaixa ModoConferenciaCaixa { get; set; }

        /// <summary>Payments need an authorisation before they go to the bank (X_CONTROLE_AUTORIZACAO_PAGAMENTO).</summary>
        public bool AutorizacaoControlePagamentos { get; set; }

        /// <summary>A payable's write-off takes the ledger account of the payable (X_BUSCAR_CONTA_CONTABIL_CONTAS_A_PAGAR).</summary>
        public bool BuscarContaContabilContasAPagar { get; set; }

        /// <summary>The multiple write-off shows cost centre and managerial account (X_EXIBIR_CENTRO_CUSTO_CONTA_GERENCIAL_BAIXA_MULTIPLA).</summary>
        public bool ExibirCentroCustoContaGerencialBaixaMultipla { get; set; }
    }
}
