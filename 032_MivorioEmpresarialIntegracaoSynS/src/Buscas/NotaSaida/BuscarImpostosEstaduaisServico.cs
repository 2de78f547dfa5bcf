/*
 * Produces the ICMS ST records of one outgoing invoice. Buscar joins the invoice to its items, to
 * each item's material nature and, if present, to the invoice's payment form, and keeps only
 * natures flagged for accounting integration. It orders the rows by item code and hands each one
 * to Criar, which derives the CFOP and copies the item's ST base and value.
 */
using System.Linq;
using System.Collections.Generic;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using System;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.Repositorio.Compras;
using UtilitarioTexto = Mivorio.Empresarial.Utilitarios.UtilitarioTexto;
using TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaSaida
{
    public class BuscarImpostosEstaduaisServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarImpostosEstaduaisServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// The CFOP is the digits of the item's CFOP description followed by the nature's
        /// accounting extension, using the cash extension when the payment type is Vista; e.g.
        /// "5.102" with extension "01" gives 510201. int.Parse throws if the joined text is empty
        /// or holds non-digits. The nature's codes are cast to the enums without range checks.
        /// </summary>
        private ImpostoEstadual Criar(NotaFiscalItens itens, NaturezaMaterial natureza, FormaPagamento formaPagamento)
        {
            return new ImpostoEstadual
            {
                Sequencia = itens.CodigoItem,
                CodigoProduto = itens.CodigoMaterial.ToString(),
                CodigoAntecipacao = (CodigosAntecipacao)natureza.CodigoAntecipacao,
                CodigoCfop = int.Parse(Regex.Replace(itens.DescricaoCfop, "[^0-9]", "") + (formaPagamento.TipoPagamento == TipoPagamento.Vista ? natureza.DescricaoExtensaoContabilVista : natureza.DescricaoExtensaoContabil)),
                CodigoOperacaoFiscal = (CodigosOperacoes)natureza.CodigoOpercaoFiscal,
                BaseCalculoIcmsSt = itens.ValorBaseIcmsSt,
                ValorIcmsSt = itens.ValorIcmsSt,
            };
        }

        /// <summary>The ICMS ST line of each item of the invoice whose nature is integrated into accounting.</summary>
        public List<ImpostoEstadual> Buscar(int codigo)
        {
            // The payment form is a left join, so when it is missing a new FormaPagamento replaces
            // the null and Criar can read TipoPagamento. ToList runs the query first so that Criar
            // and the fallback run in memory.
            return (from nota in _contexto.NotasSaida
                    join item in _contexto.NotasSaidaItem on nota.Codigo equals item.CodigoLancamento
                    join natureza in _contexto.NaturezasMateriais on item.CodigoCme equals natureza.Codigo
                    from formaPagamento in _contexto.ObterTabela<FormaPagamento>().Where(x => x.Codigo == nota.CodigoFormaPagamento).DefaultIfEmpty()
                    where nota.Codigo == codigo && natureza.IntegrarContabilidade
                    orderby item.CodigoItem
                    select new { item, natureza, formaPagamento })
                .ToList()
                .Select(x => Criar(x.item, x.natureza, x.formaPagamento ?? new FormaPagamento()))
                .ToList();
        }
}
}
