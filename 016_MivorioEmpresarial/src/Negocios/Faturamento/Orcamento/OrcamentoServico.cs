using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Faturamento.Orcamento
{
    /// <summary>Quote (TBL_ORCAMENTOS_ITENS) rules of the quote screens: the subgroup quantity discount and the items' IRRF.</summary>
    public class OrcamentoServico
    {
        private readonly BancoContextoBase _contexto;

        public OrcamentoServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The quantity discount of the material's subgroup on the quote's items.</summary>
        public void ValidarDescontoQuantidadeSubGrupo(int codigoOrcamento, int codigoMaterial)
        {
            Desconto().Validar(codigoOrcamento, codigoMaterial);
        }

        /// <summary>Redoes the quantity discount of every subgroup of the quote's items.</summary>
        public void RecalcularDescontoQuantidadeSubGrupoItensNota(int codigoOrcamento)
        {
            Desconto().Recalcular(codigoOrcamento);
        }

        /// <summary>The IRRF of each item of the quote, at its nature's rate.</summary>
        public void CalcularIrrfItens(int codigoOrcamento)
        {
            RetencaoItens.CalcularIrrf(_contexto, "TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO", codigoOrcamento);
        }

        private DescontoQuantidadeSubGrupo Desconto() => new DescontoQuantidadeSubGrupo(_contexto, "TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO");
    }
}
