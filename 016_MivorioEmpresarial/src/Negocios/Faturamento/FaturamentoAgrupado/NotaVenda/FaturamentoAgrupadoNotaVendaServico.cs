using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.FaturamentoAgrupado.NotaVenda.Interface;

namespace Mivorio.Empresarial.Negocios.Faturamento.FaturamentoAgrupado.NotaVenda
{
    /// <summary>
    /// The print rows of the grouped invoicing's sales invoices (TMP_BOLETOS, by user): an invoice with no slip instalment prints with
    /// instalment 0, so the invoice report shows it without a slip.
    /// </summary>
    public class FaturamentoAgrupadoNotaVendaServico
    {
        private readonly IDadosFiltrosFaturamentoAgrupado _filtros;
        private readonly Dictionary<string, object> _propriedadesTela;

        public FaturamentoAgrupadoNotaVendaServico(IDadosFiltrosFaturamentoAgrupado filtros, Dictionary<string, object> propriedadesTela)
        {
            _filtros = filtros;
            _propriedadesTela = propriedadesTela;
        }

        /// <summary>Writes the invoice's print row; false when the invoice is not the company and branch's.</summary>
        public bool GerarDadosImpressaoNotaFiscalSemBoleto(int codigoLancamento)
        {
            var contexto = _filtros.ContextoLinq;
            var existe = contexto.Query<int>("SELECT COUNT(*) FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = @lancamento AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                new DataParameter("lancamento", codigoLancamento), new DataParameter("empresa", _filtros.CodigoEmpresa), new DataParameter("filial", _filtros.CodigoFilial)).First() > 0;
            if (!existe)
                return false;
            contexto.Execute("INSERT INTO TMP_BOLETOS (CD_USUARIO, CD_LANCAMENTO, NR_PARCELA) VALUES (@usuario, @lancamento, 0)",
                new DataParameter("usuario", _filtros.CodigoUsuarioLogado), new DataParameter("lancamento", codigoLancamento));
            return true;
        }
    }
}
