/*
 * Builds the PIS/COFINS line for each valid note item. Buscar loads the items' materials and the
 * note's payment form once. Criar then maps each item: it derives the CFOP the same way as the
 * product detail lines and picks the credit or debit table code through ValidarTipoCreditoCofins.
 */
using System.Linq;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.OutrasNotas
{
    public class BuscarImpostosPisCofinsServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarImpostosPisCofinsServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// Revenue is the item's ValorTotal, while the base is its own ValorBasePisCofins, so the
        /// two values can differ.
        /// </summary>
        private ImpostoFederal Criar(OutrasNotasItens itens, FormaPagamento formaPagamento, Material material,
            NaturezaMaterial cme)
        {
            // The CFOP string has its non-digits removed and the nature's à vista or regular
            // extension appended before parsing, so an empty or non-numeric result throws. PIS and
            // COFINS receive the same credit type.
            var impostoFederal = new ImpostoFederal
            {
                Sequencia = itens.CodigoItem,
                CodigoProduto = itens.CodigoProduto.ToString(),
                CodigoCfop = int.Parse(new Regex(@"[^0-9]").Replace(itens.DescricaoCfop, "") +
                                       (formaPagamento.TipoPagamento == TipoPagamento.Vista
                                           ? cme.DescricaoExtensaoContabilVista
                                           : cme.DescricaoExtensaoContabil)),
                ReceitaPisCofins = itens.ValorTotal,
                BaseCalculoPisCofins = itens.ValorBasePisCofins,
                Quantidade = itens.Quantidade,
                CodigoSituacaoTributariaPis = itens.CodigoSituacaoTributariaPis,
                AliquotaPis = itens.AliquotaPis,
                ValorPis = itens.ValorPis,
                TipoCreditoPis = ValidarTipoCreditoCofins(material, cme),
                CodigoSituacaoTributariaCofins = itens.CodigoSituacaoTributariaCofins,
                AliquotaCofins = itens.AliquotaCofins,
                ValorCofins = itens.ValorCofins,
                TipoCreditoCofins = ValidarTipoCreditoCofins(material, cme)
            };

            return impostoFederal;
        }

        /// <summary>
        /// An entry nature uses the material's credit code, or the nature's credit code when the
        /// material has none. Any other transaction uses the debit codes with the same fallback.
        /// </summary>
        private string ValidarTipoCreditoCofins(Material material, NaturezaMaterial natureza)
        {
            if (natureza.CodigoTransacao == ETransacaoNatureza.Entrada)
                return material.CodigoTabelaSpedtipoCreditoPisCofins ?? natureza.CodigoTabelaSpedTipoCreditoPisCofins;

            return material.CodigoTabelaSpedtipoDeditoPisCofins ?? natureza.CodigoTabelaSpedTipoDebitoPisCofins;
        }

        /// <summary>The PIS/COFINS line of each valid item of the note.</summary>
        public List<ImpostoFederal> Buscar(OutrasNotasEmitidas nota, List<OutrasNotasItens> itensValidos)
        {
            // Fetches the materials in one query by distinct product code; each item's product
            // must be among them, or First throws.
            var codigosMateriais = itensValidos.Select(x => x.CodigoProduto).Distinct().ToList();
            var materiais = _contexto.Materiais.Where(x => codigosMateriais.Contains(x.Codigo)).ToList();
            // A payment form code that matches no row gives an empty FormaPagamento, so the CFOP
            // choice can still read TipoPagamento.
            var formaPagamento = _contexto.ObterTabela<FormaPagamento>().FirstOrDefault(x => x.Codigo == nota.CodigoFormaPagamento) ?? new FormaPagamento();

            return itensValidos
                .Select(x => Criar(x, formaPagamento, materiais.First(m => m.Codigo == x.CodigoProduto), x.NaturezaMaterial))
                .ToList();
        }
}
}
