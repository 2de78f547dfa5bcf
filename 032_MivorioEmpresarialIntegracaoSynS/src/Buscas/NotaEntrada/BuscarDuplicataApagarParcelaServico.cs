/*
 * Lists the instalments of a purchase invoice as payable-bill segments, ordered by instalment
 * number. Buscar joins the invoice to its instalments and maps each pair through
 * CriarDuplicatasParcelasAPagar, which takes the bill number from the invoice's document number.
 */
using System.Linq;
using System.Collections.Generic;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaEntrada
{
    public class BuscarDuplicataApagarParcelaServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarDuplicataApagarParcelaServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// int.Parse throws when the document number is not numeric. The instalment number is
        /// zero-padded to three digits, so 7 becomes "007".
        /// </summary>
        private DuplicataParcelaSegmento CriarDuplicatasParcelasAPagar(NotaCompra nota, NotaCompraParcela parcela)
        {
            DuplicataParcelaSegmento duplicataParcelaSegmento = new DuplicataParcelaSegmento()
            {
                DuplicatasPagar = int.Parse(nota.NumeroDocumento),
                NumeroParcela = parcela.NumeroParcela.ToString().PadLeft(3, '0'),
                DataVencimento = parcela.DataVencimento,
                ValorParcela = parcela.ValorParcela
            };
            return duplicataParcelaSegmento;
        }

        /// <summary>The instalments of the invoice.</summary>
        public List<DuplicataParcelaSegmento> Buscar(int codigo)
        {
            // The inner join returns an empty list for an invoice with no instalments. Rows are
            // fetched before mapping.
            return (from nota in _contexto.NotasCompras
                    join parcela in _contexto.ObterTabela<NotaCompraParcela>() on nota.Codigo equals parcela.CodigoEntrada
                    where nota.Codigo == codigo
                    orderby parcela.NumeroParcela
                    select new { nota, parcela })
                .ToList()
                .Select(x => CriarDuplicatasParcelasAPagar(x.nota, x.parcela))
                .ToList();
        }
}
}
