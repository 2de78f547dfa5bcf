using System;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    /// <summary>
    /// The sales-invoice service 026's invoice, order and quotation screens build; it holds the jobs whose rule
    /// 026's own SQL gives (the exit date and time of the invoice, as frm_Notas_Faturamento_NFSe stamps it).
    /// </summary>
    public partial class NotaFiscalVendaServico
    {
        private readonly IRepositorioBase _repositorio;
        private readonly BancoContextoBase _contexto;

        public NotaFiscalVendaServico(IRepositorioBase repositorio, BancoContextoBase contexto)
        {
            _repositorio = repositorio;
            _contexto = contexto;
        }

        /// <summary>Stamps the branch's invoice with today's exit date (DT_SAIDA) and the current exit time (HR_SAIDA).</summary>
        public void AtualizarDataHoraSaida(int codigoLancamento, int codigoEmpresa, int codigoFilial)
        {
            var agora = DateTime.Now;
            _contexto.Execute(
                "UPDATE TBL_NOTAS_FATURAMENTO SET DT_SAIDA = @data, HR_SAIDA = @hora WHERE CD_LANCAMENTO = @lancamento AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                new DataParameter("data", agora.Date), new DataParameter("hora", agora),
                new DataParameter("lancamento", codigoLancamento), new DataParameter("empresa", codigoEmpresa),
                new DataParameter("filial", codigoFilial));
        }

        /// <summary>The taxes of every product item of the invoice (SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO).</summary>
        public void RecalcularImpostos(int codigoLancamento)
        {
            ImpostosDocumento.NotaFaturamento(_contexto).CalcularDocumento(codigoLancamento);
        }

        /// <summary>The taxes of the invoice's product item.</summary>
        public void CalcularImpostosItem(int codigoLancamento, int codigoItem)
        {
            ImpostosDocumento.NotaFaturamento(_contexto).CalcularItem(codigoLancamento, codigoItem);
        }

        /// <summary>The taxes of the invoice's service item (SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS).</summary>
        public void RecalcularRegraServico(int codigoLancamento, int codigoItem)
        {
            ImpostosDocumento.NotaFaturamentoServicos(_contexto).CalcularItem(codigoLancamento, codigoItem);
        }

        /// <summary>The IRRF and CSLL of each product item of the invoice, at its nature's rates.</summary>
        public void CalcularIRRFeCSLL(int codigoLancamento)
        {
            RetencaoItens.CalcularIrrf(_contexto, "TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO", codigoLancamento);
            RetencaoItens.CalcularCsll(_contexto, "TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO", codigoLancamento);
        }

        /// <summary>Spreads the withheld taxes of an invoice generated from another document over it (SP_RATEIO_IMPOSTO_RETIDO_NOTAS_FATURAMENTO).</summary>
        public void CalcularRetencoesNotaFiscalGerada(int codigoLancamento)
        {
            _contexto.Executar("EXEC SP_RATEIO_IMPOSTO_RETIDO_NOTAS_FATURAMENTO @lancamento", new DataParameter("lancamento", codigoLancamento));
        }
    }
}
