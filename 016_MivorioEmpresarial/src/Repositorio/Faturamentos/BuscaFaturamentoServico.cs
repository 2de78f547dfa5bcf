using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>
    /// The invoicing search service under the name 026's invoice screens use: the invoice and item reads of
    /// FaturamentoServicoBusca, plus the invoice's series (TBL_EMPRESAS_FILIAIS_SERIE_NOTAS, joined on CD_SERIE
    /// as 026's own SQL joins it).
    /// </summary>
    public class BuscaFaturamentoServico : FaturamentoServicoBusca
    {
        private readonly BancoContextoBase _contexto;

        public BuscaFaturamentoServico(BancoContextoBase contexto) : base(contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The series of the invoice with that launch code, or null.</summary>
        public SerieNota ObterSerieNota(int codigoLancamento)
        {
            return (from nota in _contexto.GetTable<NotaFiscal>()
                    join serie in _contexto.GetTable<SerieNota>() on nota.CodigoSerie equals serie.Codigo
                    where nota.Codigo == codigoLancamento
                    select serie).FirstOrDefault();
        }

        /// <summary>The series with that code (its Sintegra code is copied onto the invoice), or null.</summary>
        public SerieNota ObterCodigoSintegraSerieNota(int codigoSerie)
        {
            return _contexto.GetTable<SerieNota>().FirstOrDefault(x => x.Codigo == codigoSerie);
        }

        /// <summary>The service order (TBL_ORDEM_SERVICO, its customer in CD_CLIENTE), or null.</summary>
        public Entities.Faturamento.OrdemServico.OrdemServico ObterOrdemServico(int codigoOrdem)
        {
            return _contexto.Consultar<Entities.Faturamento.OrdemServico.OrdemServico>(
                "SELECT CD_ORDEM AS Codigo, CD_EMPRESA AS CodigoEmpresa, CD_FILIAL AS CodigoFilial, CD_CLIENTE AS CodigoEntidade, CD_FORMA_PAGAMENTO AS CodigoFormaPagamento " +
                "FROM TBL_ORDEM_SERVICO WHERE CD_ORDEM = @ordem",
                new DataParameter("ordem", codigoOrdem)).FirstOrDefault();
        }

        /// <summary>The content declaration (TBL_DCE) of the entry, or null.</summary>
        public BD.Tabelas.Faturamento.DCe.Dce ObterDce(int codigoLancamento)
        {
            return _contexto.GetTable<BD.Tabelas.Faturamento.DCe.Dce>().FirstOrDefault(x => x.Codigo == codigoLancamento);
        }

        /// <summary>The sale's export data (TBL_NOTAS_FATURAMENTO_EXPORTACAO), the first recorded; null when it has none.</summary>
        public NotasVendaInformacoesExportacao BuscarInformacaoExportacao(int codigoLancamento)
        {
            return _contexto.GetTable<NotasVendaInformacoesExportacao>().Where(x => x.CodigoLancamento == codigoLancamento).OrderBy(x => x.CodigoItem).FirstOrDefault();
        }
    }
}
