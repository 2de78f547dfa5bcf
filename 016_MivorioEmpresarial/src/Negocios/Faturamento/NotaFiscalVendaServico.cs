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
    public class NotaFiscalVendaServico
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
    }
}
