/*
 * Lists the item details of one point-of-sale record as DetalhamentoCupom rows. Buscar inner-joins
 * the record's items with materials on material code, so items whose material is missing are left
 * out. Criar then maps each pair, copying the tax values from the item and taking only the stock
 * type from the material.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Pdv
{
    public class BuscarDetalhamentoProdutoServico
    {
        /// <summary>
        /// Database context holding the point-of-sale items and materials queried by Buscar.
        /// </summary>
        private readonly BancoContextoBase _contexto;

        public BuscarDetalhamentoProdutoServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// codigo is matched against the items' CodigoPdv; a code with no items gives an empty
        /// list.
        /// </summary>
        public List<DetalhamentoCupom> Buscar(int codigo)
        {
            return (from reducao in _contexto.LancamentoPdvItens
                    join material in _contexto.Materiais on
                        reducao.CodigoMaterial equals material.Codigo
                    where reducao.CodigoPdv == codigo
                    select Criar(reducao, material)).ToList();
        }

        private DetalhamentoCupom Criar(LancamentoPdvItens lancamento, Material material)
        {
            // TipoEstoque is the material's IndicadorPropriedade plus one, so 0 becomes 1. The
            // exempt and other amounts for ICMS, IPI, ISS and substitution are fixed at zero, as
            // are freight, toll, insurance, accessory expenses and the non-taxed rebate. The
            // tax-situation codes, the seal quantity and the freight nature are fixed at null.
            return new DetalhamentoCupom
            {
                Sequencia = lancamento.SequenciaItem,
                Natureza = lancamento.CodigoCme,
                Produto = lancamento.DescricaoMaterial,
                UnidadeMedida = lancamento.DescricaoUnidade,
                Quantidade = lancamento.NumeroQuantidade,
                ValorUnitario = lancamento.ValorUnitario,
                ValorTotal = lancamento.ValorTotal,
                CodigoSubstituicaoTributaria = lancamento.DescricaoSituacaoTributaria,
                BaseCalculoIcms = lancamento.ValorBaseIcms,
                AliquotaIcms = lancamento.AliquotaIcms,
                ValorIcms = lancamento.ValorIcms,
                IsentaIcms = 0.00M,
                OutrasIcms = 0.00M,
                CodigoSituacaoTributariaIpi = null,
                BaseCalculoIpi = lancamento.ValorBaseIpi,
                AliquotaIpi = lancamento.AliquotaIpi,
                ValorIpi = lancamento.ValorIpi,
                IsentasIpi = 0.00M,
                OutrasIpi = 0.00M,
                CodigoSituacaoTributariaIss = null,
                BaseCalculoIss = lancamento.ValorBaseIss,
                AliquotaIss = lancamento.AliquotaIss,
                ValorIss = lancamento.ValorIss,
                IsentaIss = 0.00M,
                CodigoSituacaoTributariaIcms = null,
                BaseCalculoSituacaoTributaria = lancamento.ValorBaseIcmsSubstituicao,
                AliquotaSubstituicaoTributaria = lancamento.AliquotaIcmsSubstituicao,
                ValorSubstituicaoTributaria = lancamento.ValorIcmsSubstituicao,
                IsentaSubstituicaoTributaria = 0.00M,
                OutrasSubstituicaoTributaria = 0.00M,
                ValorDesconto = lancamento.ValorDescontoItem,
                ValorDespesaAcessoria = 0.00M,
                TipoEstoque = material.IndicadorPropriedade + 1,
                QuantidadeSeloControleIpi = null,
                ValorFrete = 0.00M,
                ValorPedagio = 0.00M,
                ValorSeguro = 0.00M,
                AbatimentoNaoTributado = 0.00M,
                IndicadorNaturezaFrete = null
            };
        }
    }
}
