/*
 * Lists the ICMS ST data of each item of an other note whose nature is integrated into accounting,
 * ordered by item code. The query joins note, items and natures and left joins the note's payment
 * form, substituting an empty FormaPagamento when none exists. Criar turns each row into an
 * ImpostoEstadual.
 */
using System.Linq;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.HQLs;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Mivorio.IntegracaoSyn.Entidades.Relatorios.Fiscal;
using TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.OutrasNotas {
    public class BuscarImpostosEstaduaisServico {
        private readonly BancoContextoBase _contexto;

        public BuscarImpostosEstaduaisServico(BancoContextoBase contexto) {
            _contexto = contexto;
        }

        /// <summary>
        /// The CFOP is the item's DescricaoCfop reduced to its digits with the nature's extension
        /// appended: the cash extension when TipoPagamento is Vista, the term one otherwise. For
        /// example, "5.102" plus "01" gives 510201. int.Parse throws if the result is empty or
        /// exceeds Int32, and the nature codes are cast straight to the export enums.
        /// </summary>
        private ImpostoEstadual Criar(OutrasNotasItens itens, NaturezaMaterial natureza, FormaPagamento formaPagamento) {
            return new ImpostoEstadual {
                                           Sequencia            = itens.CodigoItem,
                                           CodigoProduto        = itens.CodigoProduto.ToString(),
                                           CodigoAntecipacao    = (CodigosAntecipacao)natureza.CodigoAntecipacao,
                                           CodigoCfop           = int.Parse(new Regex("[^0-9]").Replace(itens.DescricaoCfop, "") + (formaPagamento.TipoPagamento != TipoPagamento.Vista? natureza.DescricaoExtensaoContabil: natureza.DescricaoExtensaoContabilVista)),
                                           CodigoOperacaoFiscal = (CodigosOperacoes)natureza.CodigoOpercaoFiscal,
                                           BaseCalculoIcmsSt    = itens.ValorBaseIcmsSt,
                                           ValorIcmsSt          = itens.ValorIcmsSt
                                       };
        }

        /// <summary>The ICMS ST line of each item of the note whose nature is integrated into accounting.</summary>
        public List<ImpostoEstadual> Buscar(int codigo) {
            // ToList loads the rows before Criar, so the regex and the parsing run in memory.
            return (from nota in _contexto.OutrasNotas
                    join item in _contexto.OutrasNotasItens on nota.Codigo equals item.CodigoNota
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
