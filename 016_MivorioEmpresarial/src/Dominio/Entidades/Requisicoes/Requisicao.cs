namespace Mivorio.Empresarial.Dominio.Entidades.Requisicoes
{
    /// <summary>A requisition (TBL_REQUISICAO) as the requisition maintenance screen prints it.</summary>
    public class Requisicao
    {
        public int CodigoRequisicao { get; set; }

        /// <summary>X_REQUISICAO_IMPRESSA: the requisition was printed once.</summary>
        public bool RequisicaoImpressa { get; set; }

        /// <summary>The SELECT (without WHERE) whose aliases fill this class.</summary>
        public static string ObterSql()
        {
            return "SELECT CD_REQUISICAO AS CodigoRequisicao, COALESCE(X_REQUISICAO_IMPRESSA, 0) AS RequisicaoImpressa FROM TBL_REQUISICAO";
        }
    }

    /// <summary>An item of a requisition (TBL_REQUISICAO_ITENS).</summary>
    public class RequisicaoItem
    {
        public int CodigoRequisicao { get; set; }
        public int Item { get; set; }
        public decimal Quantidade { get; set; }
        public decimal QuantidadeDevolvida { get; set; }
        public decimal ValorUnitario { get; set; }
        public decimal ValorDesconto { get; set; }
        public decimal PorcentagemDesconto { get; set; }
        public decimal ValorTotal { get; set; }
    }

    /// <summary>Requisition settings of a branch (TBL_CONFIGURACOES_REQUISICAO).</summary>
    public class RequisicaoConfiguracao
    {
        public int CodigoEmpresa { get; set; }
        public int CodigoFilial { get; set; }

        /// <summary>X_GERAR_LANCAMENTO_CONTABIL: a requisition posts its accounting entry.</summary>
        public bool GerarLancamentoContabil { get; set; }

        /// <summary>X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA: an output requisition adds its items to the linked service order.</summary>
        public bool GerarItemOrdemServicoVinculada { get; set; }

        /// <summary>The SELECT (without WHERE; the callers filter by CD_FILIAL and CD_EMPRESA) whose aliases fill this class.</summary>
        public static string ObterSql
        {
            get
            {
                return "SELECT CD_EMPRESA AS CodigoEmpresa, CD_FILIAL AS CodigoFilial, " +
                       "COALESCE(X_GERAR_LANCAMENTO_CONTABIL, 0) AS GerarLancamentoContabil, " +
                       "COALESCE(X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA, 0) AS GerarItemOrdemServicoVinculada " +
                       "FROM TBL_CONFIGURACOES_REQUISICAO";
            }
        }
    }
}
