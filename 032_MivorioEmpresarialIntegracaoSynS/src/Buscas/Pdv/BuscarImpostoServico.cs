/*
 * Builds the fiscal coupon header of one PDV sale. Buscar loads the sale with its fiscal printer,
 * the printer's series, the customer, the customer's classification and the payment form.
 * PopularCabecalho then maps each row into a CabecalhoCupom. Two helpers derive values along the
 * way: VerificarSituacaoDocumento turns the sale status and the NF-e return status into a document
 * situation, and ValidarCodigoSat derives the SAT code from the printer's serial number.
 */
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Pdv;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv;
using System;
using System.Collections.Generic;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Pdv
{
    public class BuscarImpostoServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarImpostoServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// The model is "65" when a series was found and "2" when not, and in the second case the
        /// series field is null. FinalidadeOperacao is "0" only for a classification marked as
        /// contributor, and "1" otherwise or when there is none. A sale counts as cancelled when
        /// its status is 4, and a null NF-e return status is passed on as 0. The payment type is
        /// cast by number into the integration enum, so both enums must keep matching values.
        /// </summary>
        private CabecalhoCupom PopularCabecalho(LancamentoPdv lancamentoPdv, SerieNota serie, ImpressoraFiscalPdv impressora, EntidadeClassificacao entidadeClassificacao, Entidade entidadeCabecalho, FormaPagamento formaPagamento, Entidade entidadeFilial)
        {
            var cabecalhoCupom = new CabecalhoCupom
            {
                CodigoEmpresa = entidadeFilial.NumeroCPFCNPJ,
                CodigoPessoa = entidadeCabecalho.NumeroCPFCNPJ,
                NumeroNf = lancamentoPdv.NumeroCupomFiscal,
                NumeroNfFinal = lancamentoPdv.NumeroCupomFiscal,
                SerieNf = serie == null ? null : serie.Codigo.ToString(),
                SubSerieNf = null,
                EspecieNf = "CF",
                DataLancamentoFiscal = lancamentoPdv.DataCupomFiscal,
                DataPrestacaoServico = lancamentoPdv.DataCupomFiscal,
                ValorContabil = lancamentoPdv.ValorTotalCupom,
                BaseCalculoIpi = 0.00M,
                ValorIpi = 0.00M,
                IsentasIpi = 0.00M,
                OutrasIpi = 0.00M,
                CodigoModelo = serie == null ? "2" : "65",
                ChaveNfeSaida = lancamentoPdv.NumeroChaveNfe,
                ChaveNfeSaidaReferenciada = null,
                CodigoSat = ValidarCodigoSat(impressora.SatCfe,impressora.NumeroSerie),
                CodigoHistoricoFiscal = null,
                ComplementoHistorico = lancamentoPdv.Observacao,
                ValorDesconto = lancamentoPdv.ValorDesconto,
                ValorAbatimentoNaoTributado = 0.00M,
                ValorFrete = 0.00M,
                ValorPedagio = 0.00M,
                ValorSeguro = 0.00M,
                ValorOutrasDespesas = 0.00M,
                ValorAcrescimoFinanceiro = 0.00M,
                ContribuinteIcms = entidadeCabecalho.NumeroIndicadorInscricaoEstadual.ToString(),
                EmitenteDocumentoFiscal = "P",
                FinalidadeOperacao = entidadeClassificacao != null && entidadeClassificacao.Contribuinte ? "0" : "1",
                Pagamento = (Mivorio.IntegracaoSyn.Entidades.Enumeradores.TipoPagamento)formaPagamento.TipoPagamento,
                MeioPagamento = formaPagamento.NumeroFormaPagamentoNfe.ToString(),
                CodigoSituacaoDocumentoFiscal = VerificarSituacaoDocumento(lancamentoPdv.CodigoStatus, lancamentoPdv.CodigoStatusNfeRetorno ?? 0),

                ModalidadeFrete = 0,
                SiglaEstadoOrigem = null,
                CodigoMunicipioOrigem = null,
                SiglaEstadoDestino = null,
                SiglaMunipioDestino = null,
                Cancelada = lancamentoPdv.CodigoStatus == 4
            };

            return cabecalhoCupom;
        }

        /// <summary>
        /// Any status other than a sale return, PagamentoRecalculado included, yields situation 0.
        /// A return yields 4 when the NF-e status is in the list and 2 otherwise: 205 gives 4,
        /// while 100 or a missing status sent as 0 gives 2.
        /// </summary>
        private TipoSituacaoDocumentoFiscal VerificarSituacaoDocumento(int status, int statusNfe)
        {
            var resultado = 0;

            var statusLancamento = (EStatusLancamento) status;

            var lista = new List<int> {110, 205, 301, 303};

            switch (statusLancamento)
            {
                case EStatusLancamento.PagamentoRecalculado:
                    resultado = 0;
                    break;
                case EStatusLancamento.DevolucaoVenda when lista.Contains(statusNfe) == false:
                    resultado = 2;
                    break;
                case EStatusLancamento.DevolucaoVenda when lista.Contains(statusNfe):
                    resultado = 4;
                    break;
            }

            return (TipoSituacaoDocumentoFiscal) resultado;
        }

        /// <summary>
        /// Returns null for non-SAT printers. A serial longer than five characters gives the five
        /// characters starting at index 1, so "123456789" yields 23456. A shorter serial is parsed
        /// whole, and non-digit characters make the conversion throw.
        /// </summary>
        private int? ValidarCodigoSat(bool satCfe, string numeroSerie)
        {
            int? resultado = null;

            if (satCfe)
            {
                if (numeroSerie.Length > 5)
                {
                    resultado = Convert.ToInt32(numeroSerie.Substring(1, 5));
                }
                else
                {
                    resultado = Convert.ToInt32(numeroSerie);
                }
            }

            return resultado;
        }

        /// <summary>
        /// The coupon header of the sale: with its printer, the printer's series, its customer and the
        /// customer's classification, and its payment form.
        /// </summary>
        public List<CabecalhoCupom> Buscar(int codigo, Entidade entidadeFilial)
        {
            // The printer join is inner, so sales with an unknown printer are dropped; the other
            // joins are left joins. The series is looked up by the printer's SAT series or its
            // NFC-e series, according to its SAT flag. A missing customer or payment form is
            // replaced by a new empty object, while a missing classification stays null.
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
