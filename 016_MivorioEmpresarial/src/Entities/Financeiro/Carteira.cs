namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>A collection wallet (TBL_FINANCEIRO_CARTEIRA).</summary>
    public class Carteira
    {
        public int Codigo { get; set; }
        public string Descricao { get; set; }

        /// <summary>Whether the wallet shows the cash opening and closing (TBL_FINANCEIRO_CARTEIRA.X_EXIBIR_ABERTURA_FECHAMENTO_CAIXA).</summary>
        public bool ExibirAberturaFechamentoCaixa { get; set; }

        /// <summary>A sale's open instalments are settled when it is returned (TBL_FINANCEIRO_CARTEIRA.X_BAIXAR_PARCELA_DEVOLUCAO).</summary>
        public bool BaixarParcelaDevolucao { get; set; }

        /// <summary>The payables of the wallet are paid into the entity's own current account (TBL_FINANCEIRO_CARTEIRA.X_UTILIZA_CC_ENTIDADE).</summary>
        public bool UtilizaContaCorrenteEntidade { get; set; }
    }
}
