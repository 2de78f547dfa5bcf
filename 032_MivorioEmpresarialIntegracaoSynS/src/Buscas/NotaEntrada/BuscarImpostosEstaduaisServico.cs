/*
 * Lists the ICMS ST lines of one purchase note. It joins the note, its items and their natures,
 * keeping only natures integrated into accounting, and left-joins the payment form. Each row is
 * turned into an ImpostoEstadual in item-code order.
 */
using System.Linq;
using System.Collections.Generic;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaEntrada
{
    public class BuscarImpostosEstaduaisServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarImpostosEstaduaisServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }
        // Converte um NotaCompraItens em um ImpostoEstadual
        private ImpostoEstadual Criar(NotaCompraItens itens, NaturezaMaterial natureza, FormaPagamento formaPagamento)
        {
            // The nature's antecipation and operation codes are cast straight to their enums. The
            // CFOP is the digits of the CFOP text followed by the cash or non-cash extension,
            // parsed with int.Parse.
            return new ImpostoEstadual
            {
                Sequencia = itens.Codigo,
                CodigoProduto = itens.CodigoMaterial.ToString(),
                CodigoAntecipacao = (CodigosAntecipacao)natureza.CodigoAntecipacao,
                CodigoCfop = int.Parse(System.Text.RegularExpressions.Regex.Replace(itens.DescricaoCfop, "[^0-9]", "") + (formaPagamento.TipoPagamento != TipoPagamento.Vista ? natureza.DescricaoExtensaoContabil : natureza.DescricaoExtensaoContabilVista)),
                CodigoOperacaoFiscal = (CodigosOperacoes)natureza.CodigoOpercaoFiscal,
                BaseCalculoIcmsSt = itens.ValorBaseIcmsSt,
                ValorIcmsSt = itens.ValorIcmsSt
            };
        }

        /// <summary>The ICMS ST line of each item of the invoice whose nature is integrated into accounting.</summary>
        public List<ImpostoEstadual> Buscar(int codigo)
        {
            // Rows are materialized before Criar, so the conversion runs in memory. A missing
            // payment form becomes a blank FormaPagamento. An unknown note code gives an empty
            // list.
            return (from nota in _contexto.NotasCompras
                    join item in _contexto.NotaCompraItens on nota.Codigo equals item.CodigoEntrada
                    join natureza in _contexto.NaturezasMateriais on item.CodigoCme equals natureza.Codigo
                    from formaPagamento in _contexto.ObterTabela<FormaPagamento>().Where(x => x.Codigo == nota.CodigoFormaPagamento).DefaultIfEmpty()
                    where nota.Codigo == codigo && natureza.IntegrarContabilidade
                    orderby item.Codigo
                    select new { item, natureza, formaPagamento })
                .ToList()
                .Select(x => Criar(x.item, x.natureza, x.formaPagamento ?? new FormaPagamento()))
                .ToList();
        }
}
}
