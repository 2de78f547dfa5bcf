/*
 * Reads the instalments of one output invoice and maps each, in instalment order, to a
 * DuplicataParcelaSegmento that carries the invoice's document number as the duplicate number.
 */
using System.Linq;
using System.Collections.Generic;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.IntegradoraSyn;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Validacoes;
using Mivorio.Empresarial.IntegracaoSyn.Validacoes;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaSaida
{
    public class BuscarDuplicataAReceberParcelaServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarDuplicataAReceberParcelaServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// NumeroParcela is zero-padded to three characters: 2 becomes "002", and 1234 stays
        /// "1234". int.Parse throws if NumeroDocumento is not an integer.
        /// </summary>
        private DuplicataParcelaSegmento CriarDuplicatasParcelasAPagar(NotaFiscal nota, NotaFiscalParcela parcela)
        {
            return new DuplicataParcelaSegmento()
            {
                DuplicatasPagar = int.Parse(nota.NumeroDocumento),
                NumeroParcela = parcela.NumeroParcela.ToString().PadLeft(3, '0'),
                DataVencimento = parcela.DataVencimento,
                ValorParcela = parcela.ValorParcela
            };
        }

        /// <summary>The instalments of the invoice.</summary>
        public List<DuplicataParcelaSegmento> Buscar(int codigo)
        {
            // This is an inner join, so an invoice with no instalment rows, or an unknown codigo,
            // yields an empty list. The first ToList brings the rows into memory, so the private
            // mapping method runs there rather than inside the query.
            return (from nota in _contexto.NotasSaida
                    join parcela in _contexto.NotaSaidaParcela on nota.Codigo equals parcela.CodigoLancamento
                    where nota.Codigo == codigo
                    orderby parcela.NumeroParcela
                    select new { nota, parcela })
                .ToList()
                .Select(x => CriarDuplicatasParcelasAPagar(x.nota, x.parcela))
                .ToList();
        }
}
}
