/*
 * Builds the single fiscal document exported for a received note from the note, its valid items
 * and records looked up through the database context. Buscar loads the supplier registration and
 * its classification, the payment form, both cities, the company's tax rates, export settings and
 * company record. It then hands them to CriarDocumentoFiscal, which fills the header and calls the
 * calculation helpers. The accounting-value helper writes each item's share of the header's other
 * expenses, freight, discount and insurance back into the passed items, so the caller's items are
 * changed once Buscar returns.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Entrada;
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.Entities.Empresa.Enum;
using Mivorio.Empresarial.Entities.Impostos;
using Imposto = Mivorio.Empresarial.BD.Tabelas.Imposto;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.OutrasNota.Entrada
{
    public class BuscarNotaEntradaServico
    {
        /// <summary>
        /// Database context that every lookup in Buscar runs against; it is supplied by the caller
        /// and kept for the life of the service.
        /// </summary>
        private readonly BancoContextoBase _contexto;

        public BuscarNotaEntradaServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        private DocumentoFiscal CriarDocumentoFiscal(OutrasNotasEmitidas nota, Entidade entidadeDocumento, EntidadeClassificacao entidadeClassificacao, FormaPagamento formaPagamento, Cidade cidadeOrigem, Cidade cidadeDestino, Entidade entidadeFilial, List<OutrasNotasItens> itens, Imposto imposto, ConfiguracaoExportacaoContabil configuracao, Empresa empresa)
        {
            // The object initializer evaluates in order, so ValorContabil runs first and rewrites
            // the items' ValorOutras, ValorFrete, ValorDesconto and ValorSeguro before the later
            // sums. int.Parse throws on a document number that is not an integer, and
            // DataEmissao.Value throws when the emission date is null. An empty NFe key is sent as
            // "0". FinalidadeOperacao falls back to 0 when there is no classification.
            return new DocumentoFiscal
            {
                CodigoEstabelecimento = entidadeFilial.NumeroCPFCNPJSemFormatacao,
                CodigoFornecedor = entidadeDocumento.NumeroCPFCNPJSemFormatacao,
                NumeroDocumento = int.Parse(nota.NumeroDocumento),
                Especie = nota.Especie,
                Serie = nota.CodigoSerie.ToString(),
                DataEscrituracao = nota.DataCadastro,
                DataEntrada = nota.DataEmissao,
                DataEmissao = nota.DataEmissao.Value,
                ValorContabil = CalcularValorContabilCabecalho(nota, itens, configuracao.WebServiceEntradaDescontaFunrural, empresa.RamoAtividade != RamoAtividade.Importacao),
                BaseCalculoIpi = itens.Sum(x => x.ValorBaseIpi),
                ValorIpi = itens.Sum(x => x.ValorIpi),
                BaseCalculoFunrural = itens.Sum(x => x.ValorTotal),
                ValorFunrural = CalcularValorFunrural(nota, itens),
                AliquotaFunrural = CalcularAliquotaFunrural(nota, entidadeFilial, imposto),
                CodigoModeloDocumentoFiscal = nota.CodigoSintegra,
                ChaveEletronica = nota.NumeroChaveNfe != "" ? nota.NumeroChaveNfe : "0",
                Complemento = nota.Observacao,
                ValorDesconto = CalcularValorDescontoCabecalho(nota, itens),
                ValorFrete = nota.ValorFrete,
                ValorSeguro = nota.ValorSeguro,
                ValorOutrasDespesas = nota.ValorOutras,
                EminenteDocumentoFiscal = "T",
                FinalidadeOperacao = entidadeClassificacao != null ? entidadeClassificacao.NumeroClassificacao : 0,
                MeioPagamento = formaPagamento.NumeroFormaPagamentoNfe,
                CodigoSituacaoDocumentoFiscal = nota.StatusNfe == (int)ETipoNotaEmitida.Cancelada ? TipoSituacaoDocumentoFiscal.DocumentoCancelado : TipoSituacaoDocumentoFiscal.DocumentoRegular,
                Cancelado = nota.StatusNfe == (int)ETipoNotaEmitida.Cancelada,
                CodigoRaisOrigem = cidadeOrigem.CodigoRais,
                CodigoRaisDestino = cidadeDestino.CodigoRais,
                CodigoEntrada = nota.Codigo
            };
        }

        /// <summary>
        /// Adds each item's value, freight, IPI, other expenses, insurance, Valor2 and FCP
        /// substitution, plus PIS and COFINS only where the item's material asks for them, and
        /// subtracts both discounts. isRamoImportacao receives true when the company's line of
        /// business is not Importacao.
        /// </summary>
        private decimal CalcularValorContabilCabecalho(OutrasNotasEmitidas nota, List<OutrasNotasItens> itens, bool validacao, bool isRamoImportacao)
        {
            // Sequence of item totals handed to every distribution call below; each call
            // enumerates it again.
            var total = (from x in itens select x.ValorTotal);

            // Each call turns one header amount into per-item amounts. The loop reads them by item
            // index, so every result must hold at least itens.Count entries.
            var valoresOutras = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorOutras, total, true, 2, false);
            var valoresFrete = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorFrete, total, true, 2, false);
            var valoresDesconto = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorDesconto, total, true, 2, false);
            var valoresSeguro = UtilitarioTexto.DistribuirProporcionalmente(nota.ValorSeguro, total, true, 2, false);

            for (var i = 0; i < itens.Count; i++)
            {
                // These writes change the caller's items, and the sum below reads the distributed
                // values, not whatever the items held before.
                itens[i].ValorOutras = valoresOutras[i];
                itens[i].ValorFrete = valoresFrete[i];
                itens[i].ValorDesconto = valoresDesconto[i];
                itens[i].ValorSeguro = valoresSeguro[i];
            }

            // ICMS ST of items whose material credits it enters the value only when the flag is
            // true, that is, when the company is not in the Importacao line of business.
            var valorTotalIcmsSt = itens.Where(x => x.NaturezaMaterial.CreditaIcmsSt && isRamoImportacao).Sum(x => x.ValorIcmsSt);

            var valor = itens.Sum(x => x.ValorTotal +
                                     x.ValorFrete +
                                     x.ValorIpi +
                                     x.ValorOutras +
                                     x.ValorSeguro +
                                     x.Valor2 +
                                     x.ValorFcpSubstituicao +
                                     (x.NaturezaMaterial.SomarPisTotalNf ? x.ValorPis : 0) +
                                     (x.NaturezaMaterial.SomarCofinsTotalNf ? x.ValorCofins : 0) -
                                     x.ValorDescontoItem -
                                     x.ValorDesconto) + valorTotalIcmsSt;

            // When validacao, the WebServiceEntradaDescontaFunrural setting, is false, the items'
            // Funrural is added on top. Example: one item of 100 with a freight share of 10, IPI
            // 5, an item discount of 2 and a discount share of 3 gives 110. With 1.50 of Funrural
            // and the setting false, the result is 111.50, rounded to two places.
            return Math.Round((validacao == false) ? valor + itens.Sum(x => x.ValorFunrural) : valor, 2);
        }

        private decimal CalcularValorFunrural(OutrasNotasEmitidas nota, IList<OutrasNotasItens> itens)
        {
            // Funrural plus Senar summed over all items, but only for a finalized note whose
            // header Funrural is positive; any other note gives zero.
            if (nota.Status == EStatusLancamento.Finalizado && nota.ValorFunrural > 0)
            {
                return itens.Sum(x => x.ValorFunrural + x.ValorSenar);
            }

            return 0.00M;
        }

        private decimal CalcularAliquotaFunrural(OutrasNotasEmitidas nota, Entidade entidadeFilial, Imposto imposto)
        {
            if (nota.Status == EStatusLancamento.Finalizado && nota.ValorFunrural > 0)
            {
                decimal aliquotaFunrural = 0.00M;
                // An unformatted number longer than 11 digits, as a 14-digit CNPJ is compared with
                // an 11-digit CPF, takes the legal-entity rate. The Senar rate is added in both
                // cases, and the rate is zero unless the note is finalized with positive Funrural.
                if (entidadeFilial.NumeroCPFCNPJSemFormatacao.Length > 11)
                {
                    aliquotaFunrural += imposto.AliquotaFunruralPj;
                }
                else
                {
                    aliquotaFunrural += imposto.AliquotaFunrural;
                }

                return aliquotaFunrural + imposto.AliquotaSenar;
            }

            return 0.00M;
        }

        private decimal CalcularValorDescontoCabecalho(OutrasNotasEmitidas nota, IList<OutrasNotasItens> itens)
        {
            // Header discount plus every item discount, rounded to seven places; for example, 10 +
            // 2.50 + 1.25 = 13.75.
            return Math.Round(nota.ValorDesconto + itens.Sum(x => x.ValorDescontoItem), 7);
        }

        /// <summary>
        /// The fiscal document of the received note: with its registration and the registration's
        /// classification, its payment form, the registration's and the branch's cities and the
        /// company's tax rates, accounting export settings and line of business.
        /// </summary>
        public List<DocumentoFiscal> Buscar(OutrasNotasEmitidas nota, Entidade entidadeFilial, List<OutrasNotasItens> itensValidos)
        {
            // First throws when the registration or the company is missing. The classification
            // stays null when absent, and the other lookups fall back to new objects with default
            // values. Tax rates and export settings are matched on the note's company code.
            var entidade = _contexto.Entidades.First(x => x.Codigo == nota.CodigoEntidade);
            var classificacao = _contexto.ObterTabela<EntidadeClassificacao>().FirstOrDefault(x => x.Codigo == entidade.CodigoClassificacao);
            var formaPagamento = _contexto.ObterTabela<FormaPagamento>().FirstOrDefault(x => x.Codigo == nota.CodigoFormaPagamento) ?? new FormaPagamento();
            var cidadeOrigem = _contexto.ObterTabela<Cidade>().FirstOrDefault(x => x.Codigo == entidade.CodigoCidade) ?? new Cidade();
            var cidadeDestino = _contexto.ObterTabela<Cidade>().FirstOrDefault(x => x.Codigo == entidadeFilial.CodigoCidade) ?? new Cidade();
            var imposto = _contexto.ObterTabela<Imposto>().FirstOrDefault(x => x.Codigo == nota.CodigoEmpresa) ?? new Imposto();
            var configuracao = _contexto.ConfiguracoesExportacaoContabil.FirstOrDefault(x => x.Codigo == nota.CodigoEmpresa) ?? new ConfiguracaoExportacaoContabil();
            var empresa = _contexto.Empresas.First(x => x.Codigo == nota.CodigoEmpresa);

            // Always a list with exactly one document.
            return new List<DocumentoFiscal> { CriarDocumentoFiscal(nota, entidade, classificacao, formaPagamento, cidadeOrigem, cidadeDestino, entidadeFilial, itensValidos, imposto, configuracao, empresa) };
        }
}
}
