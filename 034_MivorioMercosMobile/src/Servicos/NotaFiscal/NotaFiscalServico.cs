/*
 * Publishes invoices tied to Mercos orders to the Mercos API and keeps a local integration record
 * of each one. EnviarAtualizarNotasFiscais walks the invoices returned by the billing query.
 * Authorized invoices with no integration record are sent by POST, and cancelled ones that already
 * have a record are sent again by PUT. Each request is a multipart form built from the database
 * invoice. Because the fields are static, every instance shares the configuration, context and API
 * client of the most recently constructed one.
 */
using nMivorio.Tools;
using Newtonsoft.Json;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Faturamento;
using Mivorio.Empresarial.Repositorio.Faturamentos;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Entidades.NotaFiscal;
using Mivorio.MercosMobile.Requisicoes;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using Mivorio.MercosMobile.Requisicoes.Exeption;
using System;
using RestSharp;
using Mivorio.Empresarial.Utilitarios;

namespace Mivorio.MercosMobile.Servicos.NotaFiscal
{
    public class NotaFiscalServico
    {
        private static Configuracao _configuracao;
        private static BancoContexto _contexto;
        private static FaturamentoServicoBusca _notaFiscal;
        private static ExceptionServico _exception;
        private static RequisicoesApi<NotaFiscalIntegracao> _api;

        public NotaFiscalServico(Configuracao configuracao, BancoContexto contexto)
        {
            _configuracao = configuracao;
            _contexto = contexto;
            _notaFiscal = new FaturamentoServicoBusca(contexto);
            _api = new RequisicoesApi<NotaFiscalIntegracao>(configuracao.AplicacaoToken, configuracao.EmpresaToken, configuracao.Homologacao, "v2");
            _exception = new ExceptionServico(contexto);
        }

        /// <summary>
        /// Maps a database invoice to the API payload. The PDF comes from the pending DANFE row
        /// first and then from the copy kept in the integration row. The fallback is needed because
        /// IntegrarNotaMercos deletes the DANFE row after the first send, so a later cancellation
        /// PUT only finds the stored copy. A missing XML becomes an empty Base64 string, and a
        /// missing PDF is encoded from an empty array, which also gives "".
        /// </summary>
        private static NotaFiscalIntegracao PopularNotaFiscalEnvioApi(Mivorio.Empresarial.BD.Tabelas.NotaFiscal notaRetornoBanco)
        {
            return new NotaFiscalIntegracao
            {
                NumeroDocumento = notaRetornoBanco.NumeroDocumento,
                SerieNotaFiscal = notaRetornoBanco.CodigoSerieNotaFiscal.ToString(),
                ChaveNotaFiscal = notaRetornoBanco.ChaveEletronica,
                Valor = notaRetornoBanco.Valor,
                DataEmissao = notaRetornoBanco.DataEmissao?.ToString("yyyy-MM-dd") ?? DateTime.Now.ToString("yyyy-MM-dd"),
                ArquivoXml = notaRetornoBanco.Xml,
                ArquivoXmlBase64 = (notaRetornoBanco.Xml == null ? "" : Convert.ToBase64String(notaRetornoBanco.Xml)),
                ArquivoPdf = notaRetornoBanco.NotasFiscaisDanfe?.ArquivoPdfDanfe ?? notaRetornoBanco.NotasFiscaisIntegracoesApi?.DanfePdf,
                ArquivoPdfBase64 = Convert.ToBase64String(notaRetornoBanco.NotasFiscaisDanfe?.ArquivoPdfDanfe ?? notaRetornoBanco.NotasFiscaisIntegracoesApi?.DanfePdf ?? new byte[0]),
                CodigoCliente = notaRetornoBanco.EntidadeIntegracaoApi.CodigoEntidadeApi.GetValueOrDefault(),
                CodigoPedido = notaRetornoBanco.PedidoMercos.CodigoPedidoMercos,
                Excluido = notaRetornoBanco.Status == EStatusLancamento.Cancelado
            };
        }


        /// <summary>
        /// Builds the local integration row. With insert true, it fills the company, filial, launch
        /// and order keys and the Mercos id parsed from codigoIntegracao, so a response such as
        /// "4521" becomes 4521. Otherwise it only copies the existing row's Codigo so that
        /// Atualizar targets that row, and codigoIntegracao is not read. In both cases the invoice
        /// data, cancellation flag and DataAtualizacao are refreshed. DataAtualizacao is the value
        /// that later PUTs are compared against.
        /// </summary>
        private static Mivorio.Empresarial.BD.Tabelas.Faturamento.NotasFiscaisIntegracoesApi PopularNotaFiscalApiBanco(Mivorio.Empresarial.BD.Tabelas.NotaFiscal notaAtualizadaApi, string codigoIntegracao, bool insert = false)
        {
            var nota = new Mivorio.Empresarial.BD.Tabelas.Faturamento.NotasFiscaisIntegracoesApi();
            if (insert)
            {
                nota.CodigoEmpresa = notaAtualizadaApi.CodigoEmpresa;
                nota.CodigoFilial = notaAtualizadaApi.CodigoFilial;
                nota.CodigoLancamento = notaAtualizadaApi.Codigo;
                nota.CodigoPedidoMercos = notaAtualizadaApi.PedidoMercos.CodigoPedidoMercos;
                nota.CodigoIntegracao = Convert.ToInt32(codigoIntegracao);
                nota.DataIntegracao = DateTime.Now;
            }
            else
            {
                nota.Codigo = notaAtualizadaApi.NotasFiscaisIntegracoesApi.Codigo;
            }
            nota.Documento = notaAtualizadaApi.NumeroDocumento;
            nota.Serie = notaAtualizadaApi.CodigoSerieNotaFiscal.ToString();
            nota.ChaveAcesso = notaAtualizadaApi.ChaveEletronica;
            nota.ValorTotal = notaAtualizadaApi.Valor;
            nota.DataEmissao = notaAtualizadaApi.DataEmissao ?? DateTime.Now;
            nota.ArquivoXml = notaAtualizadaApi.Xml;
            nota.DanfePdf = notaAtualizadaApi.NotasFiscaisDanfe?.ArquivoPdfDanfe;
            nota.CodigoClienteMercos = notaAtualizadaApi.EntidadeIntegracaoApi?.CodigoEntidadeApi ?? 0;
            nota.Excluido = notaAtualizadaApi.Status == EStatusLancamento.Cancelado;
            nota.DataAtualizacao = DateTime.Now;

            return nota;
        }

        private void AtualizarNotaIntegradaMercos(Mivorio.Empresarial.BD.Tabelas.NotaFiscal nota)
        {
            // Sends a PUT to the notafiscal URL with "/" and the stored Mercos id appended. For
            // example, an id of 4521 gives ".../4521".
            var retorno = _api.Alterar(ObterRequisicaoPersonalizadaEnvioApi(PopularNotaFiscalEnvioApi(nota), Method.PUT, $"/{nota.NotasFiscaisIntegracoesApi.CodigoIntegracao}"));

            if (string.IsNullOrWhiteSpace(retorno))
            {
                _contexto.Atualizar(PopularNotaFiscalApiBanco(nota, retorno));
            }
        }

        private void IntegrarNotaMercos(Mivorio.Empresarial.BD.Tabelas.NotaFiscal nota)
        {
            // An invoice must have both its transmission XML and a generated DANFE PDF before its
            // first send. The exception message lists whichever is missing, and the caller logs it
            // against the invoice.
            if (nota.Xml == null || nota.NotasFiscaisDanfe?.ArquivoPdfDanfe == null)
            {
                throw new Exception($"Lançamento {nota.Codigo} da Nota Fiscal não possui:{(nota.Xml == null ? " |XML de transmissão gerado| " : "")} {(nota.NotasFiscaisDanfe?.ArquivoPdfDanfe == null ? " |DANFE gerada| " : "")}.");
            }

            var resposta = _api.Inserir(ObterRequisicaoPersonalizadaEnvioApi(PopularNotaFiscalEnvioApi(nota), Method.POST), nota.Codigo);
            // If the response converts to 0 with ToLongNew, nothing is stored. The invoice then
            // still has no integration row.
            if (resposta.ToLongNew() == 0)
            {
                return;
            }

            // The integration row is inserted before the DANFE row is deleted. This keeps a copy
            // of the PDF in DanfePdf, where PopularNotaFiscalEnvioApi can fall back to it.
            _contexto.Inserir(PopularNotaFiscalApiBanco(nota, resposta, true));
            _contexto.Deletar(nota.NotasFiscaisDanfe);
        }

        private RestRequest ObterRequisicaoPersonalizadaEnvioApi(NotaFiscalIntegracao dados, Method tipoRequisicao, string complementoUrl = "")
        {
            // The path is the description of the NotaFiscal URL enumerator plus the optional
            // complement. POST passes no complement, and PUT passes "/{id}".
            var request = new RestRequest($"{(EnumIntegracoesUrls.NotaFiscal).BuscarDescricaoEnumerador()}{complementoUrl}",
                tipoRequisicao);

            // The ApplicationToken and CompanyToken headers are added only when both tokens are
            // non-blank. Sending just one of them is never done.
            if (!string.IsNullOrWhiteSpace(_configuracao.AplicacaoToken) && !string.IsNullOrWhiteSpace(_configuracao.EmpresaToken))
            {
                request.AddHeader("ApplicationToken", _configuracao.AplicacaoToken);
                request.AddHeader("CompanyToken", _configuracao.EmpresaToken);
            }

            // The PDF and XML go as file parts named arquivo_pdf and arquivo_xml. The whole
            // payload is also serialized to JSON as the nota_fiscal form field.
            if (dados.ArquivoPdf != null)
            {
                request.AddFile("arquivo_pdf", dados.ArquivoPdf, "nota.pdf", "application/pdf");
            }
            if (dados.ArquivoXml != null)
            {
                request.AddFile("arquivo_xml", dados.ArquivoXml, "nota.xml", "application/xml");
            }

            if (dados != null)
            {
                request.AddParameter("nota_fiscal", JsonConvert.SerializeObject(dados));
            }

            return request;
        }

        public void EnviarAtualizarNotasFiscais()
        {
            foreach (var nota in _notaFiscal.ObterNotaFiscalDePedidoMercos())
            {
                try
                {
                    // An invoice is sent only once it is authorized and not yet integrated. A
                    // cancelled invoice counts only if it was integrated before. Any other
                    // combination is skipped.
                    if ((nota.NotasFiscaisIntegracoesApi == null) && (nota.Status == EStatusLancamento.Autorizada))
                    {
                        IntegrarNotaMercos(nota);
                    }
                    else if (nota.NotasFiscaisIntegracoesApi != null && nota.Status == EStatusLancamento.Cancelado)
                    {
                        // The PUT runs only when the cancellation protocol date is later than the
                        // last local update. For example, a cancellation on the 10th against a
                        // record updated on the 5th is resent. A record updated after the
                        // cancellation is not resent. A missing protocol date becomes
                        // DateTime.MinValue, which is never greater.
                        if (nota.DataProtocoloNfeCancelamento.GetValueOrDefault() >
                            (nota.NotasFiscaisIntegracoesApi?.DataAtualizacao ?? DateTime.MinValue))
                            AtualizarNotaIntegradaMercos(nota);
                    }

                }
                catch (Exception e)
                {
                    // A failure is logged with the invoice's Codigo, and the loop moves on to the
                    // next invoice instead of stopping the batch.
                    _exception.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(nota.Codigo), Empresarial.BD.Tabelas.MercosMobile.Enumeradores.TipoServicoIntegracao.MercosNotaFiscal);
                }
            }
        }
    }
}
