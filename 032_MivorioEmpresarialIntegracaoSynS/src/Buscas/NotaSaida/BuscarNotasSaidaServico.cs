/*
 * Builds the fiscal document header sent to the integration for an outgoing invoice. Buscar loads
 * the invoice with its customer and, through left joins, the customer's classification, the
 * payment form, both cities and the series. It then passes each row, with the caller's item and
 * service lists, to CriarDocumentoFiscal, which fills the header and derives its totals through
 * the Calcular helpers. CalcularValorContabilCabecalhoNotaFiscal also writes the header's charges
 * and discount onto the shared item and service objects, and later steps read those per-item
 * values.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.IntegracaoSyn.Factorys.Lancamentos.Saida.NotasSaida;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using Mivorio.IntegracaoSyn.Entidades;
using DocumentoFiscal = Mivorio.IntegracaoSyn.Entidades.Lancamentos.Saida.DocumentoFiscal;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Saida;
using Mivorio.Empresarial.BD.Enumeradores;
using System.Collections.Generic;
using System.Linq;
using System;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaSaida
{
    public class BuscarNotasSaidaServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarNotasSaidaServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        
        private DocumentoFiscal CriarDocumentoFiscal(
            NotaFiscal nota,
            Entidade entidadeDocumento,
            EntidadeClassificacao entidadeClassificacao,
            FormaPagamento formaPagamento,
            Cidade cidadeOrigem,
            Cidade cidadeDestino,
            SerieNota serie,
            Entidade filial,
            List<NotaFiscalItens> itensValidos,
            List<NotaFiscalServico> servicosValidos)
        {
            DocumentoFiscal documentoFiscal = new DocumentoFiscal
            { 
                CodigoEstabelecimento = filial.NumeroCPFCNPJSemFormatacao, 
                CodigoFornecedor = entidadeDocumento.NumeroCPFCNPJSemFormatacao,
            };

            // A null document number becomes 0 for both the start and end number. Any other text
            // must parse as an integer, or int.Parse throws FormatException.
            documentoFiscal.NumeroDocumento = int.Parse(nota.NumeroDocumento == null ? "0": nota.NumeroDocumento);
            documentoFiscal.NumeroFinal = int.Parse(nota.NumeroDocumento == null ? "0": nota.NumeroDocumento);
            if (serie != null) documentoFiscal.Especie = serie.Especie;
            // Buscar passes an empty SerieNota for a missing series, so the fallback to the
            // invoice's series code covers a null SPED description.
            documentoFiscal.Serie = serie?.DescricaoSped ?? nota.CodigoSerie.ToString();
            documentoFiscal.DataEscrituracao = nota.DataCadastro; 
            // An invoice without an emission date aborts the whole Buscar call.
            documentoFiscal.DataEmissao = nota.DataEmissao ?? throw new InvalidOperationException();
            // This must run before CalcularValorOutrasIpiIsentasIpi. It overwrites each item's
            // ValorFrete, ValorOutras, ValorDesconto and ValorSeguro with its share of the header
            // amounts, and the IPI calculation reads ValorFrete.
            documentoFiscal.ValorContabil = CalcularValorContabilCabecalhoNotaFiscal(nota, entidadeDocumento, itensValidos, servicosValidos);
            documentoFiscal.BaseCalculoIpi = CalcularValorBaseIPI(itensValidos);
            documentoFiscal.ValorIpi = CalcularValorIPI(itensValidos);
            documentoFiscal.ValorAbatimentoNaoTributado = (decimal)0.00;
            documentoFiscal.ValorPedagio = (decimal)0.00;
            documentoFiscal.AcrescimoFinanceiro = (decimal)0.00;
            if (serie != null) documentoFiscal.CodigoModeloDocumentoFiscal = serie.CodigoSintegra;
            // An empty key becomes "0", while a null key differs from "" and passes through as
            // null.
            documentoFiscal.ChaveEletronica = nota.ChaveEletronica != "" ? nota.ChaveEletronica : "0";
            // The observation is cut to its first 100 characters, and a null observation stays
            // null.
            documentoFiscal.Complemento = LimitarTamanhoString(nota.Observacao, 100);
            documentoFiscal.ValorDesconto = CalcularValorDescontoCabecalhoNotaFiscal(nota, itensValidos, servicosValidos);
            documentoFiscal.ValorFrete = nota.ValorFrete;
            documentoFiscal.ValorSeguro = nota.ValorSeguro;
            documentoFiscal.ContribuinteCms = RetornoTipoContribuinte(entidadeDocumento, entidadeClassificacao);
            documentoFiscal.EminenteDocumentoFiscal = "P";
            // Only a classification flagged as contributor gives NotaNormal. A missing
            // classification or a non-contributor gives NotaFuturaConsumoPessoal.
            documentoFiscal.FinalidadeOperacao = entidadeClassificacao?.Contribuinte == true ? TipoFinalidadeOperacaoLancamento.NotaNormal : TipoFinalidadeOperacaoLancamento.NotaFuturaConsumoPessoal;
            // Converts between the two TipoPagamento enums by numeric value. For the empty
            // FormaPagamento that Buscar substitutes, this is the field's default value.
            documentoFiscal.TipoPagamento = (Mivorio.IntegracaoSyn.Entidades.Enumeradores.TipoPagamento)formaPagamento.TipoPagamento;
            documentoFiscal.MeioPagamento = formaPagamento.NumeroFormaPagamentoNfe;
            // A missing NFe return status is passed as 0, which is not in the list checked there.
            documentoFiscal.CodigoSituacaoDocumentoFiscal = VerificarSituacaoDocumento(nota.Status, nota.CodigoStatusNfeRetorno ?? 0);
            documentoFiscal.Cancelado = nota.Status == EStatusLancamento.Cancelado;
            documentoFiscal.CodigoRaisOrigem = cidadeOrigem.CodigoRais;
            documentoFiscal.CodigoRaisDestino = cidadeDestino.CodigoRais;
            documentoFiscal.ValorOutrasDespesas = nota.ValorOutras;
            documentoFiscal.CodigoLancamento = nota.Codigo;  
            documentoFiscal.OutrasIpi = CalcularValorOutrasIpiIsentasIpi(nota, itensValidos);
            if (documentoFiscal.OutrasIpi == 0)
            {
                documentoFiscal.IsentasIpi = CalcularValorOutrasIpiIsentasIpi(nota, itensValidos);
            }

            return documentoFiscal;
        }


        /// <summary>
        /// Passes the items' ValorTotal values to DistribuirProporcionalmente for the other
        /// charges, freight and insurance, and writes the returned shares back onto the items. The
        /// discount is split over items and services together, with items first, so service i takes
        /// element i + itens.Count.
        /// </summary>
        private decimal CalcularValorContabilCabecalhoNotaFiscal(NotaFiscal nota, Entidade entidade, List<NotaFiscalItens> itens, List<NotaFiscalServico> servicos)
        {
            // ICMS ST counts only for items whose nature credits it. Service retentions are
            // subtracted as a whole only when the customer has DescontarRetencaoTotalNota set.
            var valorSt = itens.Where(x => x.NaturezaMaterial.CreditaIcmsSt).Sum(x => x.ValorIcmsSt);
            var valorRetencao = entidade.DescontarRetencaoTotalNota ? servicos.Sum(x => x.ValorDescontoRetencoes) : 0.00m;

            IEnumerable<decimal> valorTotalItens = itens.Select(x => x.ValorTotal);
            IEnumerable<decimal> somaDescontosTotais = itens.Select(x => x.ValorTotal).Concat(servicos.Select(x => x.ValorTotal));

            var valoresProporcionalOutras = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorOutras, valorTotalItens, true);
            var valoresProporcionalFrete = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorFrete, valorTotalItens, true);
            var valorDescontoProporcional = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorDesconto, somaDescontosTotais, true);
            var valoresProporcionalSeguro = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorSeguro, valorTotalItens, true);

            for (int i = 0; i < itens.Count; i ++)
            {
                itens[i].ValorOutras = valoresProporcionalOutras[i];
                itens[i].ValorFrete = valoresProporcionalFrete[i];
                itens[i].ValorDesconto = valorDescontoProporcional[i];
                itens[i].ValorSeguro = valoresProporcionalSeguro[i];

            }

            for (int i = 0; i < servicos.Count; i++)
            {
                servicos[i].ValorDesconto = valorDescontoProporcional[i + itens.Count];
            }

            // Example: one item of 100 with IPI 10, a freight share of 5 and a discount share of 2
            // gives 113. A service of 50 with an item discount of 5 adds 45, so the total is 158.
            var somaItens = itens.Sum(x => x.ValorTotal + x.ValorIpi + x.ValorFrete + x.ValorFcpSt + x.ValorSeguro + x.ValorOutras - x.ValorDesconto - x.ValorDescontoItem) + valorSt;
            var somaServicos = servicos.Sum(x => x.ValorTotal - x.ValorDesconto - x.ValorDescontoItem - x.ValorOutrasRetencoes) - valorRetencao;

            return Math.Round(somaItens + somaServicos, 2);
        }

        /// <summary>
        /// Header discount plus the item-level discounts of items and services, rounded to 2
        /// places; for example, 10 + 3 + 2 = 15. It reads ValorDescontoItem, not the per-item
        /// ValorDesconto shares written earlier, so the header discount counts once.
        /// </summary>
        private decimal CalcularValorDescontoCabecalhoNotaFiscal(
           NotaFiscal notaCompra,
           List<NotaFiscalItens> itens,
           List<NotaFiscalServico> servicos
           )
        {
            var descontoCabecalho = notaCompra.ValorDesconto;
            var descontoItens = itens.Sum(x => x.ValorDescontoItem);
            var descontoServicos = servicos.Sum(x => x.ValorDescontoItem);

            return Math.Round(descontoCabecalho + descontoItens + descontoServicos, 2);

        }

        /// <summary>
        /// Normal gives a regular document. Cancelled gives NfeDenegada when the NFe return code is
        /// in codigoNfeInutilizadas and a cancelled document otherwise. Any other status keeps the
        /// regular default.
        /// </summary>
        private TipoSituacaoDocumentoFiscal VerificarSituacaoDocumento(EStatusLancamento status, int statusNfe)
        {
            var codigoNfeInutilizadas = new List<int> { 110, 205, 301, 303 };
            var docSituacao = TipoSituacaoDocumentoFiscal.DocumentoRegular;

            if (status == EStatusLancamento.Normal)
            {
                docSituacao = TipoSituacaoDocumentoFiscal.DocumentoRegular; // 0
            }
            else if (status == EStatusLancamento.Cancelado && !(codigoNfeInutilizadas.Contains(statusNfe)))
            {
                docSituacao = TipoSituacaoDocumentoFiscal.DocumentoCancelado; //2
            }
            else if (status == EStatusLancamento.Cancelado && codigoNfeInutilizadas.Contains(statusNfe))
            {
                docSituacao = TipoSituacaoDocumentoFiscal.NfeDenegada; //4
            }

            return docSituacao;
        }

        private string LimitarTamanhoString(string texto, int tamanho) 
        {
            if (texto == null || texto.Length <= tamanho)
            {
                return texto;
            }

            return texto.Substring(0, tamanho);
        }

        /// <summary>
        /// Returns "1" when the customer's classification code has non-empty text and its
        /// classification is flagged as contributor, or when its state registration indicator
        /// equals 1. Otherwise it returns "0".
        /// </summary>
        private string RetornoTipoContribuinte(Entidade entidadeDocumento, EntidadeClassificacao entidadeClassificacao)
        {
            var contribuinte = "0";
            if ((!string.IsNullOrEmpty(entidadeDocumento.CodigoClassificacao.ToString()) && entidadeClassificacao?.Contribuinte == true) || entidadeDocumento.NumeroIndicadorInscricaoEstadual == 1) contribuinte = "1";
            return contribuinte;

        }

        private decimal CalcularValorIPI(List<NotaFiscalItens> itens)
        {
            return Math.Round(itens.Sum(x => x.ValorIpi), 2);
        }

        private decimal CalcularValorBaseIPI(List<NotaFiscalItens> itens)
        {
            return Math.Round(itens.Sum(x => x.ValorBaseIpi), 2);
        }

        /// <summary>
        /// Counts only items whose outgoing IPI situation code is 50–55 or 99, and a missing code
        /// counts as 0 and is skipped. Cancelled invoices, and invoices whose IPI base equals their
        /// value, give 0. With a zero header base each counted item adds ValorTotal + ValorFrete,
        /// for example 100 + 10 = 110. With a partial base the item's ValorBaseIpi is subtracted,
        /// for example 110 − 60 = 50.
        /// </summary>
        private decimal CalcularValorOutrasIpiIsentasIpi(NotaFiscal nota, List<NotaFiscalItens> itens)
        {
            if (nota.Status == EStatusLancamento.Cancelado)
                return default;

            var valorOutrasIpi = new decimal(0.00);
            if (nota.ValorBaseIpi == 0)
            {
                foreach (var item in itens)
                {
                    var codigoSitTributaria = item.NaturezaMaterial.CodigoSituacaoTributariaIpiSaida ?? 0;
                    if (new List<int> { 50, 51, 52, 53, 54, 55, 99 }.Contains(codigoSitTributaria)) 
                    {
                        valorOutrasIpi += item.ValorTotal + item.ValorFrete;
                    }
                }
            }
            else if (nota.Valor != nota.ValorBaseIpi)
            {
                foreach (var item in itens)
                {
                    var codigoSitTributaria = item.NaturezaMaterial.CodigoSituacaoTributariaIpiSaida ?? 0;
                    if (new List<int> { 50, 51, 52, 53, 54, 55, 99 }.Contains(codigoSitTributaria))
                    {
                        valorOutrasIpi += item.ValorTotal + item.ValorFrete - item.ValorBaseIpi;
                    }
                }
            }
            else
            {
                return default;
            }
            return valorOutrasIpi;
        }

        /// <summary>
        /// The fiscal document of the invoice: with its customer and the customer's classification,
        /// its payment form, the branch's and the customer's cities and its series.
        /// </summary>
        public List<DocumentoFiscal> Buscar(int codigo, Entidade filial, List<NotaFiscalItens> itensValidos, List<NotaFiscalServico> servicosValidos)
        {
            // The customer join is inner, so an invoice without a matching customer yields an
            // empty list. A missing payment form, city or series becomes an empty object so
            // CriarDocumentoFiscal can read its fields. A missing classification stays null and is
            // checked there. The same item and service lists go to every row.
            return (from nota in _contexto.NotasSaida
                    join entidade in _contexto.Entidades on nota.CodigoEntidade equals entidade.Codigo
                    from classificacao in _contexto.ObterTabela<EntidadeClassificacao>().Where(x => x.Codigo == entidade.CodigoClassificacao).DefaultIfEmpty()
                    from formaPagamento in _contexto.ObterTabela<FormaPagamento>().Where(x => x.Codigo == nota.CodigoFormaPagamento).DefaultIfEmpty()
                    from cidadeOrigem in _contexto.ObterTabela<Cidade>().Where(x => x.Codigo == filial.CodigoCidade).DefaultIfEmpty()
                    from cidadeDestino in _contexto.ObterTabela<Cidade>().Where(x => x.Codigo == entidade.CodigoCidade).DefaultIfEmpty()
                    from serie in _contexto.Series.Where(x => x.Codigo == nota.CodigoSerie).DefaultIfEmpty()
                    where nota.Codigo == codigo
                    select new { nota, entidade, classificacao, formaPagamento, cidadeOrigem, cidadeDestino, serie })
                .ToList()
                .Select(x => CriarDocumentoFiscal(x.nota, x.entidade, x.classificacao, x.formaPagamento ?? new FormaPagamento(), x.cidadeOrigem ?? new Cidade(), x.cidadeDestino ?? new Cidade(), x.serie ?? new SerieNota(), filial, itensValidos, servicosValidos))
                .ToList();
        }
}
}
