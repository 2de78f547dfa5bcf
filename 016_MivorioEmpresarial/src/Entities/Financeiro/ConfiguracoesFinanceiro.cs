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
    }
}
