/*
 * Produces the PIS/COFINS lines of one CT-e for a given service material. The query joins the CT-e
 * to its material nature through CodigoCme and pairs it with the material whose Codigo equals
 * codigoServico. The rows are loaded with ToList, and Criar then builds each ImpostoFederal in
 * memory. If no material or nature matches, the list is empty.
 */
using System.Linq;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Cte
{
    public class BuscarImpostosPisConfinsServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarImpostosPisConfinsServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// Treats the whole CT-e as one item: sequence 1, quantity 1, and both revenue and base set
        /// to the CT-e total. The CFOP code keeps only the description's digits. The PIS
        /// tax-situation code is parsed from the nature's text, so it must be numeric. Both credit
        /// types use the material's code and fall back to the nature's code when the material's is
        /// null.
        /// </summary>
        private ImpostoFederal Criar(CTETransportesConhecimentoFrete cteLancamento, Material material, NaturezaMaterial natureza)
        {
            return new ImpostoFederal
            {
                Sequencia = 1,
                CodigoProduto = material.Codigo.ToString(),
                CodigoCfop = int.Parse(new Regex("[^0-9]").Replace(cteLancamento.DescricaoCfop, "")),
                ReceitaPisCofins = cteLancamento.ValorTotal,
                BaseCalculoPisCofins = cteLancamento.ValorTotal,
                Quantidade = 1,
                CodigoSituacaoTributariaPis = int.Parse(natureza.CodigoSituacaoTributariaPisSaida),
                AliquotaPis = cteLancamento.PorcentagemPis,
                ValorPis = cteLancamento.ValorPis,
                TipoCreditoPis = material.CodigoTabelaSpedtipoCreditoPisCofins == null ? natureza.CodigoTabelaSpedTipoCreditoPisCofins : material.CodigoTabelaSpedtipoCreditoPisCofins,
                CodigoSituacaoTributariaCofins = natureza.CodigoSituacaoTributariaPisCofinsSaida,
                AliquotaCofins = cteLancamento.PercentualCofins,
                ValorCofins = cteLancamento.ValorCofins,
                TipoCreditoCofins = material.CodigoTabelaSpedtipoCreditoPisCofins == null ? natureza.CodigoTabelaSpedTipoCreditoPisCofins : material.CodigoTabelaSpedtipoCreditoPisCofins,
            };
        }

        /// <summary>The PIS/COFINS line of the CT-e, for the transport service item and the CT-e's nature.</summary>
        public List<ImpostoFederal> Buscar(int codigo, int codigoServico)
        {
            // The join and the material filter run in the database. Criar runs only after the
            // first ToList, on the loaded rows.
            return (from cte in _contexto.CTETransporteConhecimentoFrete
                    join natureza in _contexto.NaturezasMateriais on cte.CodigoCme equals natureza.Codigo
                    from material in _contexto.Materiais.Where(x => x.Codigo == codigoServico)
                    where cte.Codigo == codigo
                    select new { cte, material, natureza })
                .ToList()
                .Select(x => Criar(x.cte, x.material, x.natureza))
                .ToList();
        }
}
}
