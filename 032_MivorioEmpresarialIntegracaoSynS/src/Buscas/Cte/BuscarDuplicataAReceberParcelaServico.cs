/*
 * Lists the installments of one CT-e freight record as payment-segment rows. Buscar pairs the
 * record selected by codigo with each of its CTEFreteParcelas rows, and
 * CriarDuplicatasParcelasAPagar turns each pair into one DuplicataParcelaSegmento. A record with
 * no installments yields an empty list.
 */
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Cte
{
    public class BuscarDuplicataAReceberParcelaServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarDuplicataAReceberParcelaServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// Maps one installment and its CT-e to a segment row. The document number must be numeric
        /// or int.Parse throws. The installment number is left-padded to three digits, so 7 becomes
        /// "007".
        /// </summary>
        private DuplicataParcelaSegmento CriarDuplicatasParcelasAPagar(CTETransportesConhecimentoFrete cteLacamento, CTEFreteParcelas parcela)
        {
            return new DuplicataParcelaSegmento
            {
                DuplicatasPagar = int.Parse(cteLacamento.NumeroDocumento),
                NumeroParcela = parcela.NumeroParcela.ToString().PadLeft(3, '0'),
                DataVencimento = parcela.DataVencimento,
                ValorParcela = parcela.ValorParcela
            };
        }

        public List<DuplicataParcelaSegmento> Buscar(int codigo)
        {
            // The inner query links installments through CodigoConhecimento to the CT-e's Codigo.
            // The outer filter keeps only the requested CT-e, so each pair produces one row.
            var lancamentos = _contexto.CTETransporteConhecimentoFrete.SelectMany(cteLancamentos => _contexto.CTEFreteParcelas.Where(x => x.CodigoConhecimento == cteLancamentos.Codigo), (cteLancamentos, parcelas) => new { cteLancamentos, parcelas })
                .Where(h => h.cteLancamentos.Codigo == codigo && h.parcelas != null)
                .Select(h => CriarDuplicatasParcelasAPagar(h.cteLancamentos, h.parcelas))
                .ToList();

            return lancamentos;
        }
    }
}
