/*
 * Builds the single fiscal document exported for an issued note. Buscar loads the referenced-note
 * key, the document type, the customer registration and its classification, and the payment form.
 * CriarDocumentoFiscal then fills the header from these and from the valid items. The
 * accounting-value calculation writes distributed shares of other expenses, freight, discount and
 * insurance into the passed items. The IPI others/exempt figure computed afterwards reads those
 * updated freight values.
 */
using System;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Saida;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.OutrasNota.Saida
{
    public class BuscarNotaSaidaServico
    {
        /// <summary>
        /// Database context used by the lookups in Buscar; it is supplied by the caller.
        /// </summary>
        private readonly BancoContextoBase _contexto;

        public BuscarNotaSaidaServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        private DocumentoFiscal CriarDocumentoFiscal(OutrasNotasEmitidas nota, IList<OutrasNotasItens> itens, OutrasNotasChaveReferencia referencia,
            TipoDocumento tipoDocumento, Entidade entidadeDocumento, EntidadeClassificacao entidadeClassificacao, FormaPagamento formaPagamento, Entidade filial)
        {
            // Initializer order matters: ValorContabil runs first and rewrites item freight, which
            // CalcularValorOutrasIpiIsentasIpi then reads. int.Parse throws on a non-integer
            // document number, and DataEmissao.Value throws on a null date.
            // ChaveEletronicaReferencial is null when no referenced key was found.
            // EminenteDocumentoFiscal is "P" when the document type's emission form is 0 and "T"
            // otherwise. FinalidadeOperacao needs a classification with a positive code.
            var documento = new DocumentoFiscal
            {
                CodigoEstabelecimento = filial.NumeroCPFCNPJSemFormatacao,
                CodigoFornecedor = entidadeDocumento.NumeroCPFCNPJSemFormatacao,
                NumeroDocumento = int.Parse(nota.NumeroDocumento),
                Especie = nota.Especie,
                Serie = nota.CodigoSerie.ToString(),
                DataEscrituracao = nota.DataCadastro,
                DataEmissao = nota.DataEmissao.Value,
                ValorContabil = CalcularValorContabil(nota, itens),
                BaseCalculoIpi = CalcularValorBaseIPI(itens),
                ValorIpi = CalcularValorIPI(itens),
                NumeroFinal = int.Parse(nota.NumeroDocumento),
                AcrescimoFinanceiro = 0.00M,
                CodigoModeloDocumentoFiscal = nota.CodigoSintegra,
                ChaveEletronica = nota.NumeroChaveNfe != "" ? nota.NumeroChaveNfe : "0",
                ChaveEletronicaReferencial = referencia?.NumeroChaveNfe,
                Complemento = nota.Observacao,
                ValorDesconto = CalcularValorDescontoCabecalho(nota, itens),
                ValorFrete = nota.ValorFrete,
                ValorPedagio = 0.00M,
                ValorSeguro = nota.ValorSeguro,
                ValorOutrasDespesas = nota.ValorOutras,
                ContribuinteCms = RetornoTipoContribuinte(entidadeDocumento, entidadeClassificacao),
                EminenteDocumentoFiscal = tipoDocumento.NumeroFormaEmissao == 0 ? "P" : "T",
                FinalidadeOperacao = entidadeClassificacao != null && entidadeClassificacao.Codigo > 0 ? entidadeClassificacao.NumeroClassificacao : 0,
                TipoPagamento = (Mivorio.IntegracaoSyn.Entidades.Enumeradores.TipoPagamento)formaPagamento.TipoPagamento,
                MeioPagamento = formaPagamento.NumeroFormaPagamentoNfe,
                CodigoSituacaoDocumentoFiscal = nota.StatusNfe == (int)ETipoNotaEmitida.Cancelada ? TipoSituacaoDocumentoFiscal.DocumentoCancelado : TipoSituacaoDocumentoFiscal.DocumentoRegular,
                Cancelado = nota.StatusNfe == (int)ETipoNotaEmitida.Cancelada,
                ModalidadeFrete = nota.CodigoFrete,
                CodigoLancamento = nota.Codigo
            };
            
            //OutrasIpi
            documento.OutrasIpi = CalcularValorOutrasIpiIsentasIpi(nota, itens);
            // IsentasIpi is assigned only when OutrasIpi came out zero; otherwise it keeps its
            // default.
            if (documento.OutrasIpi == 0)
            {
                documento.IsentasIpi = CalcularValorOutrasIpiIsentasIpi(nota, itens);
            }
            return documento;
        }

        /// <summary>
        /// The IPI base and IPI value are plain item sums, each rounded to two places.
        /// </summary>
        private decimal CalcularValorBaseIPI(IList<OutrasNotasItens> itens)
        {
            return Math.Round(itens.Sum(x => x.ValorBaseIpi), 2);
        }
        private decimal CalcularValorIPI(IList<OutrasNotasItens> itens)
        {
            return Math.Round(itens.Sum(x => x.ValorIpi), 2);
        }

        /// <summary>
        /// Returns zero for a deleted note, and also when the note's value equals its IPI base.
        /// </summary>
        private decimal CalcularValorOutrasIpiIsentasIpi(OutrasNotasEmitidas nota, IList<OutrasNotasItens> itens)
        {
            if (nota.Status == EStatusLancamento.Excluido)
            {
                return 0.00M;
            }
            decimal valor = 0.00M;
            // With no IPI base on the header, the full value plus freight counts for each item
            // whose output IPI tax-situation code is in the list. A missing code becomes 0, which
            // is not listed.
            if (nota.ValorBaseIpi == 0)
            {
                foreach (var item in itens)
                {
                    var codSituacaoTrib = item.NaturezaMaterial.CodigoSituacaoTributariaIpiSaida.GetValueOrDefault();
                    var codSitTribOuterasIpi = new List<int> { 50, 51, 52, 53, 54, 55, 99 };
                    if (codSitTribOuterasIpi.Contains(codSituacaoTrib))
                    {
                        valor += item.ValorTotal + item.ValorFrete;
                    }
                }
            }
            else if (nota.Valor != nota.ValorBaseIpi)
            {
                // When the header base differs from the note value, only the part above the item's
                // base counts. For example, an item of 100 with freight 10, base 80 and a listed
                // code adds 30.
                foreach (var item in itens)
                {
                    var codSituacaoTrib = item.NaturezaMaterial.CodigoSituacaoTributariaIpiSaida.GetValueOrDefault();
                    var codSitTribOuterasIpi = new List<int> { 50, 51, 52, 53, 54, 55, 99 };
                    if (codSitTribOuterasIpi.Contains(codSituacaoTrib))
                    {
                        valor += item.ValorTotal + item.ValorFrete - item.ValorBaseIpi;
                    }
                }
            }
            else
            {
                return 0.00M;
            }


            return valor;
        }

        /// <summary>
        /// Header discount plus item discounts, kept to seven decimal places.
        /// </summary>
        private decimal CalcularValorDescontoCabecalho(OutrasNotasEmitidas nota, IList<OutrasNotasItens> itens)
        {
            return Math.Round(nota.ValorDesconto + itens.Sum(x => x.ValorDescontoItem), 7);
        }

        /// <summary>
        /// Adds each item's ICMS ST adjustment and the ICMS ST of every material that credits it,
        /// with no check on line of business. It has no Valor2, FCP, PIS, COFINS or Funrural terms.
        /// </summary>
        private decimal CalcularValorContabil(OutrasNotasEmitidas nota, IList<OutrasNotasItens> itens)
        {
            var total = (from x in itens select x.ValorTotal);

            // Results are read by item index, so each must hold at least itens.Count entries.
            var valoresOutras = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorOutras, total, true, 2, false);
            var valoresFrete = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorFrete, total, true, 2, false);
            var valoresDesconto = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorDesconto, total, true, 2, false);
            var valoresSeguro = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorSeguro, total, true, 2, false);

            for (var i = 0; i < itens.Count; i++)
            {
                // These assignments change the caller's items, and the sum below uses them.
                itens[i].ValorOutras = valoresOutras[i];
                itens[i].ValorFrete = valoresFrete[i];
                itens[i].ValorDesconto = valoresDesconto[i];
                itens[i].ValorSeguro = valoresSeguro[i];
            }

            var valorTotalIcmsSt = itens.Where(x => x.NaturezaMaterial.CreditaIcmsSt).Sum(x => x.ValorIcmsSt);

            return Math.Round(itens.Sum(x => x.ValorTotal +
                                     x.ValorFrete +
                                     x.ValorIpi +
                                     x.ValorOutras +
                                     x.ValorSeguro + 
                                     x.ValorAjusteIcmsSt -
                                     x.ValorDescontoItem -
                                     x.ValorDesconto) + valorTotalIcmsSt, 2);
        }

        private string RetornoTipoContribuinte(Entidade entidadeDocumento,
            EntidadeClassificacao entidadeClassificacao)
        {
            var result = "0";

            // Returns "1" when a classification was found and is marked as contributor, or when
            // the registration's state-registration indicator is 1; otherwise returns "0".
            if ((!string.IsNullOrEmpty(entidadeDocumento.CodigoClassificacao.ToString()) && entidadeClassificacao != null && entidadeClassificacao.Contribuinte) ||
                entidadeDocumento.NumeroIndicadorInscricaoEstadual == 1)
            {
                result = "1";
            }

            return result;
        }

        /// <summary>
        /// The fiscal document of the issued note: with the key of the note it references, its
        /// document type, its registration and the registration's classification and its payment form.
        /// </summary>
        public List<DocumentoFiscal> Buscar(OutrasNotasEmitidas nota, Entidade filial, List<OutrasNotasItens> itensValidos)
        {
            // FirstOrDefault leaves referencia, tipoDocumento and classificacao null when nothing
            // matches. Only the payment form falls back to a new object, and First throws when the
            // registration is missing.
            var referencia = _contexto.ObterTabela<OutrasNotasChaveReferencia>().FirstOrDefault(x => x.CodigoNota == nota.Codigo);
            var tipoDocumento = _contexto.TiposDocumento.FirstOrDefault(x => x.Codigo == nota.CodigoTipoDocumento);
            var entidade = _contexto.Entidades.First(x => x.Codigo == nota.CodigoEntidade);
            var classificacao = _contexto.ObterTabela<EntidadeClassificacao>().FirstOrDefault(x => x.Codigo == entidade.CodigoClassificacao);
            var formaPagamento = _contexto.ObterTabela<FormaPagamento>().FirstOrDefault(x => x.Codigo == nota.CodigoFormaPagamento) ?? new FormaPagamento();

            // Always a list with exactly one document.
            return new List<DocumentoFiscal> { CriarDocumentoFiscal(nota, itensValidos, referencia, tipoDocumento, entidade, classificacao, formaPagamento, filial) };
        }
}
}
