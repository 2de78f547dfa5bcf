/*
 * Turns one point-of-sale receipt into fiscal-document header records for the integration. Buscar
 * runs a single query that links the receipt to its printer, the printer's series, its customer,
 * the customer's classification and its payment form. It then fills each header in memory through
 * PopularCabecalho. PopularCabecalho uses the smaller helpers to derive the model code, SAT code,
 * ICMS-taxpayer flag, payment type and document situation. The only shared state is the injected
 * database context, and ObterCodigoModelo also opens a fresh connection from it for each header
 * that has a series.
 */
using System;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Pdv;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using System.Collections.Generic;
using Mivorio.Empresarial.Utilitarios;
namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NfceCfe
{
    /// <summary>
    /// Stateless apart from the context, so one instance can serve several Buscar calls.
    /// </summary>
    public class BuscarCabecalhoDocumentoFiscal
    {
        /// <summary>
        /// Used for the main query in Buscar and as the source of the extra connection that
        /// ObterCodigoModelo opens.
        /// </summary>
        private readonly BancoContextoBase _contexto;

        public BuscarCabecalhoDocumentoFiscal(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// impressora, formaPagamento, entidadeCabecalho and entidadeFilial are dereferenced
        /// without checks and must be non-null; serie may be null.
        /// </summary>
        private CabecalhoDocumentoFiscal PopularCabecalho(LancamentoPdv lancamentoPdv, SerieNota serie,
            ImpressoraFiscalPdv impressora, EntidadeClassificacao entidadeClassificacao, Entidade entidadeCabecalho,
            FormaPagamento formaPagamento, Entidade entidadeFilial)
        {
            // Every tax and expense field not taken from the receipt is fixed at zero or null, and
            // the document number is used as both start and end of the range.
            CabecalhoDocumentoFiscal cabecalho = new CabecalhoDocumentoFiscal()
            {
                CodigoEmpresa = entidadeFilial.NumeroCPFCNPJ,
                CodigoPessoa = entidadeCabecalho.NumeroCPFCNPJ,
                NumeroNf = lancamentoPdv.NumeroCupomFiscal,
                NumeroNfFinal = lancamentoPdv.NumeroCupomFiscal,
                EspecieNf = serie == null ? null : serie.Especie,
                SerieNf = serie == null ? null : serie.NumeroSerie.Length > 3 ? serie.NumeroSerie.Substring(1, 3) : serie.NumeroSerie,
                SubSerieNf = null,
                DataLancamentoFiscal = lancamentoPdv.DataCupomFiscal,
                DataPrestacaoServico = lancamentoPdv.DataCupomFiscal,
                ValorContabil = lancamentoPdv.ValorTotalCupom,
                BaseCalculoIpi = 0.00M,
                ValorIpi = 0.00M,
                IsentasIpi = 0.00M,
                OutrasIpi = 0.00M,
                CodigoModelo = serie == null ? "2" : ObterCodigoModelo(impressora),
                ChaveNfeSaida = lancamentoPdv.NumeroChaveNfe,
                ChaveNfeSaidaReferenciada = null,
                CodigoSat =  ValidarCodigoSat(impressora.SatCfe, impressora.NumeroSerie),
                CodigoHistoricoFiscal = null,
                ComplementoHistorico = lancamentoPdv.Observacao,
                ValorDesconto = lancamentoPdv.ValorDesconto,
                ValorAbatimentoNaoTributado = 0.00M,
                ValorFrete = 0.00M,
                ValorPedagio = 0.00M,
                ValorSeguro = 0.00M,
                ValorOutrasDespesas = 0.00M,
                ValorAcrescimoFinanceiro = 0.00M,
                ContribuinteIcms = VerificaContribuinteIcms(entidadeCabecalho, entidadeClassificacao),
                EmitenteDocumentoFiscal = "P",
                FinalidadeOperacao = (entidadeClassificacao != null && entidadeClassificacao.Contribuinte) ? "0" : "1",
                Pagamento = VerificarPagamento(formaPagamento.TipoPagamento),
                MeioPagamento = formaPagamento.NumeroFormaPagamentoNfe.ToString(),
                ModalidadeFrete = 0,
                CodigoSituacaoDocumentoFiscal = VerificarSituacaoDocumento(lancamentoPdv.CodigoStatus, lancamentoPdv.CodigoStatusNfeRetorno ?? 0),
                SiglaEstadoOrigem = null,
                CodigoMunicipioOrigem = null,
                SiglaEstadoDestino = null,
                SiglaMunipioDestino = null,
                Cancelada = lancamentoPdv.CodigoStatus == 4,
            };

            // SerieNf keeps a series number of up to three characters as it is; a longer one
            // yields characters two to four, so "0012" becomes "012". CodigoModelo is "2" when no
            // series was found. FinalidadeOperacao is "0" only for a classified taxpayer customer.
            // Cancelada compares the raw status with 4 directly instead of going through
            // VerificarSituacaoDocumento.
            return cabecalho;
        }

        /// <summary>
        /// statusNfe arrives as 0 when the receipt has no NFe return code, which is not in the list
        /// and so never counts as denied.
        /// </summary>
        private TipoSituacaoDocumentoFiscal VerificarSituacaoDocumento(int status, int statusNfe)
        {
            var statusLancamento = (EStatusLancamento)status;
            // Return codes that turn a cancelled receipt into a denied document instead of a
            // cancelled one.
            var notasDenegadas = new List<int>() { 110, 205, 301, 303 };
            // Any status other than Finalizado or Cancelado falls through to this default, so it
            // is reported as a regular document.
            var situacaoDocumentoFiscal = TipoSituacaoDocumentoFiscal.DocumentoRegular;

            if (statusLancamento == EStatusLancamento.Finalizado)
            {
                situacaoDocumentoFiscal = TipoSituacaoDocumentoFiscal.DocumentoRegular;
            }
            else if (statusLancamento == EStatusLancamento.Cancelado && !notasDenegadas.Contains(statusNfe))
            {
                situacaoDocumentoFiscal = TipoSituacaoDocumentoFiscal.DocumentoCancelado;
            }
            else if (statusLancamento == EStatusLancamento.Cancelado && notasDenegadas.Contains(statusNfe))
            {
                situacaoDocumentoFiscal = TipoSituacaoDocumentoFiscal.NfeDenegada;
            }

            return situacaoDocumentoFiscal;
        }

        /// <summary>
        /// Misto and any unlisted value map to SemPagamento.
        /// </summary>
        private TipoPagamento VerificarPagamento(Mivorio.Empresarial.BD.Enumeradores.TipoPagamento tipoPagamento)
        { 
            // Maps the database payment enum onto the unqualified TipoPagamento from the using
            // directives, starting from SemPagamento.
            TipoPagamento tipo = TipoPagamento.SemPagamento;

            switch (tipoPagamento)
            {
                case BD.Enumeradores.TipoPagamento.Vista:
                    tipo = TipoPagamento.AVista;
                    break;
                case BD.Enumeradores.TipoPagamento.Prazo:
                    tipo = TipoPagamento.APrazo;
                    break;
                case BD.Enumeradores.TipoPagamento.Misto:
                    tipo = TipoPagamento.SemPagamento;
                    break;
            }

            return tipo;
        }

        /// <summary>
        /// Convert.ToInt32 throws for a serial that is not numeric. A serial longer than five
        /// characters keeps characters two to six, so "123456789" gives 23456.
        /// </summary>
        private int? ValidarCodigoSat(bool satCfe, string numeroSerie)
        {
            if (satCfe)
            {
                if(numeroSerie.Length > 5)
                    return Convert.ToInt32(numeroSerie.Substring(1,5));

                return Convert.ToInt32(numeroSerie);
            }

            return null;
        }

        /// <summary>
        /// The query runs on a new connection rather than on _contexto. SingleOrDefault yields null
        /// when the printer's series code matches no series, and throws when it matches more than
        /// one.
        /// </summary>
        private string ObterCodigoModelo(ImpressoraFiscalPdv impressora)
        {
            var contexto = _contexto.ObterNovaConexao();

            if (impressora == null)
                return string.Empty;

            // SAT is checked first, so a printer flagged for both SAT and NFC-e uses the SAT
            // series.
            if (impressora.SatCfe)
                return contexto.Series.Where(serieNota => serieNota.Codigo == impressora.CodigoSerieSatCfe)
                    .Select(serieNota => serieNota.CodigoSintegra.ToString()).SingleOrDefault();

            if (impressora.Nfce)
                return contexto.Series.Where(serieNota => serieNota.Codigo == impressora.CodigoSerieNfce)
                    .Select(serieNota => serieNota.CodigoSintegra.ToString()).SingleOrDefault();

            // A printer that is neither SAT nor NFC-e gets an empty model code, unlike the "2"
            // used when no series row exists.
            return string.Empty;
        }

        /// <summary>
        /// The result is "1" only when the state-registration indicator is 1 and the classification
        /// is either absent or marks a taxpayer. Indicator 1 with a non-taxpayer classification
        /// reaches the final "0".
        /// </summary>
        private string VerificaContribuinteIcms(Entidade entidade, EntidadeClassificacao entidadeClassificacao)
        {
            if (entidade.NumeroIndicadorInscricaoEstadual == 1 && entidadeClassificacao == null)
                return "1";

            if (entidade.NumeroIndicadorInscricaoEstadual != 1 && entidadeClassificacao == null)
                return "0";

            if (entidade.NumeroIndicadorInscricaoEstadual == 1 && entidadeClassificacao != null && entidadeClassificacao.Contribuinte)
                return "1";

            if (entidade.NumeroIndicadorInscricaoEstadual != 1 && entidadeClassificacao != null && entidadeClassificacao.Contribuinte)
                return "0";

            return "0";
        }

        /// <summary>
        /// The header of the sale's receipt: with its printer, the printer's series (SAT or NFC-e), its
        /// customer and the customer's classification, and its payment form.
        /// </summary>
        public List<CabecalhoDocumentoFiscal> Buscar(int codigo, Entidade entidadeFilial)
        {
            // DefaultIfEmpty makes series, customer, classification and payment form left joins,
            // while the printer join is inner, so a receipt with no matching printer yields an
            // empty list. The series is picked by the printer's SatCfe flag. ToList runs the query
            // before PopularCabecalho is called, and a missing customer or payment form is
            // replaced with an empty instance because PopularCabecalho dereferences both. One
            // header comes out per joined row.
            return (from pdv in _contexto.LancamentoPdv
                    join impressora in _contexto.ImpressorasFiscais on pdv.CodigoImpressora equals impressora.Codigo
                    from serie in _contexto.Series.Where(x => x.Codigo == (impressora.SatCfe ? impressora.CodigoSerieSatCfe : impressora.CodigoSerieNfce)).DefaultIfEmpty()
                    from cliente in _contexto.Entidades.Where(x => x.Codigo == pdv.CodigoCliente).DefaultIfEmpty()
                    from classificacao in _contexto.ObterTabela<EntidadeClassificacao>().Where(x => x.Codigo == cliente.CodigoClassificacao).DefaultIfEmpty()
                    from formaPagamento in _contexto.ObterTabela<FormaPagamento>().Where(x => x.Codigo == pdv.CodigoFormaPagamento).DefaultIfEmpty()
                    where pdv.CodigoPdv == codigo
                    select new { pdv, serie, impressora, classificacao, cliente, formaPagamento })
                .ToList()
                .Select(x => PopularCabecalho(x.pdv, x.serie, x.impressora, x.classificacao, x.cliente ?? new Entidade(), x.formaPagamento ?? new FormaPagamento(), entidadeFilial))
                .ToList();
        }
}
}
