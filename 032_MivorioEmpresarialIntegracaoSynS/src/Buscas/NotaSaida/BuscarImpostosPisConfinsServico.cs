/*
 * Builds one PIS/COFINS record for each valid item and each valid service of an outgoing invoice,
 * with items first and then services. Buscar loads the materials for all item and service codes in
 * one query, plus the invoice's payment form, and passes both to CriarItem or CriarServico. The
 * payment form decides which of the nature's CFOP extensions is appended. The material's
 * credit-type code overrides the nature's when it is present.
 */
using System.Linq;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaSaida
{
    public class BuscarImpostosPisConfinsServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarImpostosPisConfinsServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// The item's CSTs, rates and values are copied directly from the item; the revenue is the
        /// item total and the base is its PIS/COFINS base. For a Vista payment the CFOP digits use
        /// DescricaoExtensaoContabilVista, otherwise DescricaoExtensaoContabil, so "5.102" with
        /// "01" gives 510201. Both the PIS and COFINS credit types take the material's code, or the
        /// nature's debit code when the material's code is null.
        /// </summary>
        private ImpostoFederal CriarItem(NotaFiscalItens itens, Material material, NaturezaMaterial natureza, FormaPagamento formaPagamento)
        {
            return new ImpostoFederal
            {
                Sequencia = itens.CodigoItem,
                CodigoProduto = itens.CodigoMaterial.ToString(),
                CodigoCfop = int.Parse(new Regex("[^0-9]").Replace(itens.DescricaoCfop + (formaPagamento.TipoPagamento == TipoPagamento.Vista ? natureza.DescricaoExtensaoContabilVista : natureza.DescricaoExtensaoContabil), "")),
                ReceitaPisCofins = itens.ValorTotal,
                BaseCalculoPisCofins = itens.ValorBasePisCofins,
                Quantidade = itens.Quantidade,
                CodigoSituacaoTributariaPis = itens.CodigoSituacaoTributariaPis,
                AliquotaPis = itens.AlicotaPis,
                ValorPis = itens.ValorPis,
                TipoCreditoPis = material.CodigoTabelaSpedtipoDeditoPisCofins == null ? natureza.CodigoTabelaSpedTipoDebitoPisCofins : material.CodigoTabelaSpedtipoDeditoPisCofins,
                CodigoSituacaoTributariaCofins = itens.CodigoSituacaoTributariaCofins,
                AliquotaCofins = itens.AlicotaCofins,
                ValorCofins = itens.ValorCofins,
                TipoCreditoCofins = material.CodigoTabelaSpedtipoDeditoPisCofins == null ? natureza.CodigoTabelaSpedTipoDebitoPisCofins : material.CodigoTabelaSpedtipoDeditoPisCofins
            };
        }

        /// <summary>
        /// Unlike items, service CSTs come from the nature. The PIS CST is parsed from the digits
        /// of the nature's output code, and a null COFINS CST becomes 0. The service's PIS base
        /// also serves as the COFINS base here.
        /// </summary>
        private ImpostoFederal CriarServico(NotaFiscalServico servico, Material material, NaturezaMaterial natureza, FormaPagamento formaPagamento)
        {
            return new ImpostoFederal
            {
                Sequencia = servico.CodigoItem,
                CodigoProduto = servico.CodigoServico.ToString(),
                CodigoCfop = int.Parse(new Regex("[^0-9]").Replace(servico.DescricaoCfop + (formaPagamento.TipoPagamento == TipoPagamento.Vista ? natureza.DescricaoExtensaoContabilVista : natureza.DescricaoExtensaoContabil), "")),
                ReceitaPisCofins = servico.ValorTotal,
                BaseCalculoPisCofins = servico.ValorBasePis,
                Quantidade = servico.Quantidade,
                CodigoSituacaoTributariaPis = int.Parse(new Regex("[^0-9]").Replace(natureza.CodigoSituacaoTributariaPisSaida, "")),
                AliquotaPis = servico.AliquotaPis,
                ValorPis = servico.ValorPis,
                TipoCreditoPis = material.CodigoTabelaSpedtipoDeditoPisCofins == null ? natureza.CodigoTabelaSpedTipoDebitoPisCofins : material.CodigoTabelaSpedtipoDeditoPisCofins,
                CodigoSituacaoTributariaCofins = natureza.CodigoSituacaoTributariaCofinsSaida == null ? 0 : natureza.CodigoSituacaoTributariaCofinsSaida,
                AliquotaCofins = servico.AliquotaCofins,
                ValorCofins = servico.ValorCofins,
                TipoCreditoCofins = material.CodigoTabelaSpedtipoDeditoPisCofins == null ? natureza.CodigoTabelaSpedTipoDebitoPisCofins : material.CodigoTabelaSpedtipoDeditoPisCofins
            };
        }

        /// <summary>The PIS/COFINS line of each valid item and service of the invoice.</summary>
        public List<ImpostoFederal> Buscar(NotaFiscal nota, List<NotaFiscalItens> itensValidos, List<NotaFiscalServico> servicosValidos)
        {
            var codigosMateriais = itensValidos.Select(x => x.CodigoMaterial).Concat(servicosValidos.Select(x => x.CodigoServico)).Distinct().ToList();
            var materiais = _contexto.Materiais.Where(x => codigosMateriais.Contains(x.Codigo)).ToList();
            // When no payment form matches, an empty instance is used, so the CFOP choice then
            // follows that instance's default TipoPagamento.
            var formaPagamento = _contexto.ObterTabela<FormaPagamento>().FirstOrDefault(x => x.Codigo == nota.CodigoFormaPagamento) ?? new FormaPagamento();

            // First throws if a code has no material row.
            return itensValidos.Select(x => CriarItem(x, materiais.First(m => m.Codigo == x.CodigoMaterial), x.NaturezaMaterial, formaPagamento))
                .Concat(servicosValidos.Select(x => CriarServico(x, materiais.First(m => m.Codigo == x.CodigoServico), x.NaturezaMaterial, formaPagamento)))
                .ToList();
        }
}
}
