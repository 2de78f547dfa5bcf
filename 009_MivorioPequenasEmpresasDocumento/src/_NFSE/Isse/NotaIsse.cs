/*
 * Builds, signs and sends service-invoice requests in the 2.01 layout to a SOAP web service, and
 * turns each reply into an NFSERetorno. Transmitir stores the caller's data in the inherited
 * NFSETransmitir, and the Get* builders read it from there to assemble a batch holding a single
 * RPS, which is signed and serialized into Xml. Consultar and Cancelar build their own request
 * envelopes, but Consultar must first fill NFSETransmitir with the provider's identity, because
 * the query builder reads it from there. Each public call sets process-wide TLS options before
 * creating the proxy, and every reply goes through GetNFSERetorno. GetNFSERetorno picks a parser
 * by searching the reply text for a response element name. The protected overrides supply method
 * names, WSDL and parameters for the base class's own calling path.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Web.Services.Protocols;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Isse.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.MaringaPrWebservice;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Isse
{
    /// <summary>
    /// Keeps per-call state in inherited members (NFSETransmitir, Xml, CurrentOperation), so one
    /// instance should not serve overlapping operations.
    /// </summary>
    internal sealed class NotaIsse : NotaEletronicaServico
    {
        #region Public Constructor

        /// <summary>
        /// The certificate is used both to sign request XML and as the TLS client certificate on
        /// every proxy the public methods create.
        /// </summary>
        public NotaIsse(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }

        #endregion Public Constructor

        #region Private Methods

        /// <summary>
        /// Requires NFSETransmitir to be set. QuantidadeRps is fixed at 1, matching the one element
        /// GetListaRps returns. Besides returning the text, it stores it in Xml, which
        /// GetNFSERetorno later reports for transmissions.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var enviarLoteRpsSincronoEnvio = new EnviarLoteRpsSincronoEnvio
            {
                LoteRps = new tcLoteRps
                {
                    Id = "lote",
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.NumeroLote,
                    CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps(),
                    versao = "2.01"
                }
            };
            // Called before the signature is computed, so whatever flags it sets are part of the
            // signed content.
            SetSpecifiedProperty(enviarLoteRpsSincronoEnvio);
            // The reference Id is the batch's "lote", so the batch element is what gets signed,
            // while the signature is attached to the envelope root.
            enviarLoteRpsSincronoEnvio.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsSincronoEnvio, enviarLoteRpsSincronoEnvio.LoteRps.Id, Certificado);
            // The layout and xmldsig schema resources are handed to GetXml together with the
            // signed envelope.
            Xml = GetXml(enviarLoteRpsSincronoEnvio, Properties.Resources.Isse_nfse_v2_01, Properties.Resources.Isse_xmldsig_core_schema20020212);
            return Xml;
        }

        /// <summary>
        /// The cancellation code is always 1, and the invoice is identified by the provider's
        /// CPF/CNPJ, IM, municipality code and number. Unlike the batch, no schemas are passed and
        /// Xml is left untouched.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelarNfseEnvio = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        Id = "cancel",
                        CodigoCancelamento = 1,
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            CpfCnpj = GetCpfCnpj(dados.Prestador.CPFCNPJ),
                            InscricaoMunicipal = dados.Prestador.IM,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                            Numero = dados.Numero
                        }
                    }
                }
            };
            SetSpecifiedProperty(cancelarNfseEnvio);
            // The signature sits on Pedido but references InfPedidoCancelamento's Id "cancel".
            cancelarNfseEnvio.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(cancelarNfseEnvio.Pedido, cancelarNfseEnvio.Pedido.InfPedidoCancelamento.Id, Certificado);
            return GetXml(cancelarNfseEnvio);
        }

        /// <summary>
        /// Parses only when the text names the batch-send response, and then records its protocol
        /// in NFSETransmitir. Otherwise it returns whatever protocol is already stored, or null
        /// when NFSETransmitir is null. Any failure is rethrown as a plain Exception whose message
        /// is the reply text.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null && webMethodReturn.ToString().Contains("EnviarLoteRpsSincronoResposta"))
                {
                    var envio = XmlUtils.Deserializar<EnviarLoteRpsSincronoResposta>(webMethodReturn.ToString());
                    NFSETransmitir.Protocolo = envio.Protocolo;
                }
                return NFSETransmitir?.Protocolo;
            }
            catch
            {
                throw new Exception(webMethodReturn.ToString());
            }
        }

        /// <summary>
        /// No signature is added. The provider fields come from NFSETransmitir.Prestador, so
        /// callers fill it before this runs, as Consultar and GetWebMethodParamsConsultar do.
        /// </summary>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            return GetXml(new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo
            });
        }

        /// <summary>
        /// Chooses the element by length alone: 14 characters such as 12345678000199 give Cnpj, and
        /// 11 such as 12345678901 give Cpf. Because raw characters are counted, the value is
        /// expected as digits only.
        /// </summary>
        private tcCpfCnpj GetCpfCnpj(string cpfCnpj)
        {
            return new tcCpfCnpj
            {
                ItemElementName = cpfCnpj.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                Item = cpfCnpj
            };
        }

        /// <summary>
        /// Competencia keeps only the date part of DataEmissao. The sbyte casts carry the enums'
        /// numeric values straight into the codes the layout expects.
        /// </summary>
        private tcDeclaracaoPrestacaoServico[] GetListaRps()
        {
            return new[]
            {
                new tcDeclaracaoPrestacaoServico
                {
                    // The Id "rps" + Numero differs from GetRps's Id, which also appends Serie, so
                    // the two Ids in the document stay distinct.
                    InfDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico
                    {
                        Id = "rps" + NFSETransmitir.Numero,
                        Rps = GetRps(),
                        Competencia = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day),
                        RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                        OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                        IncentivoFiscal = (sbyte)NFSETransmitir.IncentivadorCultural,
                        Servico = GetServico(),
                        Prestador = GetPrestador(),
                        Tomador = GetTomador()
                    }
                }
            };
        }

        private tcDadosTomador GetTomador()
        {
            return new tcDadosTomador
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = GetIdentificacaoTomador(),
                Endereco = GetEndereco(),
                Contato = GetContato()
            };
        }

        private tcContato GetContato()
        {
            // Telefone is flagged as present unless it is exactly the empty string; Email is
            // always assigned.
            return new tcContato
            {
                Telefone = NFSETransmitir.Tomador.Telefone,
                TelefoneSpecified = NFSETransmitir.Tomador.Telefone != "",
                Email = NFSETransmitir.Tomador.Email
            };
        }

        private tcEndereco GetEndereco()
        {
            return new tcEndereco
            {
                Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                Numero = NFSETransmitir.Tomador.Endereco.Numero,
                Complemento = NFSETransmitir.Tomador.Endereco.Complemento,
                Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                Cep = NFSETransmitir.Tomador.Endereco.CEP.ToString(),
                CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                Uf = NFSETransmitir.Tomador.Endereco.UF
            };
        }

        private tcIdentificacaoTomador GetIdentificacaoTomador()
        {
            // Same emptiness rule as the phone: only "" suppresses the municipal registration.
            return new tcIdentificacaoTomador
            {
                InscricaoMunicipal = NFSETransmitir.Tomador.IM,
                InscricaoMunicipalSpecified = NFSETransmitir.Tomador.IM != "",
                CpfCnpj = GetCpfCnpj(NFSETransmitir.Tomador.CPFCNPJ)
            };
        }

        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        private tcInfRps GetRps()
        {
            // For Numero 15 and Serie "A" this gives "rps15A", while the declaration above gets
            // "rps15".
            return new tcInfRps
            {
                Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day),
                Status = (sbyte)NFSETransmitir.Status,
                IdentificacaoRps = GetIdentificacaoRps()
            };
        }

        private tcIdentificacaoRps GetIdentificacaoRps()
        {
            // Tipo is always 1.
            return new tcIdentificacaoRps
            {
                Numero = NFSETransmitir.Numero,
                Serie = NFSETransmitir.Serie,
                Tipo = 1
            };
        }

        private tcDadosServico GetServico()
        {
            // ResponsavelRetencao is always 1, but it is only emitted when IssRetido is Sim.
            return new tcDadosServico
            {
                Valores = GetTcValoresDeclaracaoServico(),
                IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                ResponsavelRetencao = 1,
                ResponsavelRetencaoSpecified = NFSETransmitir.Servico.IssRetido == Confirmacao.Sim,
                ItemListaServico = StringExtensions.SetZerosEsquerda(StringExtensions.GetNumber(NFSETransmitir.Servico.ItemListaServico), 4),
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                ExigibilidadeISS = (sbyte)NFSETransmitir.NaturezaOperacao,
                MunicipioIncidencia = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico != 0 ? NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico : NFSETransmitir.Prestador.CodigoMunicipio
            };
        }

        private tcValoresDeclaracaoServico GetTcValoresDeclaracaoServico()
        {
            // Amounts are copied as given; nothing is computed or rounded here.
            return new tcValoresDeclaracaoServico
            {
                ValorServicos = NFSETransmitir.Servico.ValorServico,
                ValorDeducoes = NFSETransmitir.Servico.ValorDeducoes,
                ValorPis = NFSETransmitir.Servico.ValorPis,
                ValorCofins = NFSETransmitir.Servico.ValorCofins,
                ValorInss = NFSETransmitir.Servico.ValorInss,
                ValorIr = NFSETransmitir.Servico.ValorIr,
                ValorCsll = NFSETransmitir.Servico.ValorCsll,
                ValorIss = NFSETransmitir.Servico.ValorIss,
                Aliquota = NFSETransmitir.Servico.Aliquota,
                DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado
            };
        }

        /// <summary>
        /// A dictionary passes straight through, which is the case when GetReturnTrasmitir has
        /// already replaced the reply with messages. Otherwise it is keyed by Codigo, each value
        /// being Mensagem, a line break and "Correção: " plus Correcao. It stays empty when the
        /// parsed item is not a message list.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            if (webMethodReturn is Dictionary<string, string>)
                return (Dictionary<string, string>)webMethodReturn;

            var result = new Dictionary<string, string>();
            var itens = GetItens(webMethodReturn.ToString());
            if (itens is ListaMensagemRetorno)
            {
                foreach (var mr in ((ListaMensagemRetorno)itens).MensagemRetorno.ToList())
                {
                    // A code seen again keeps its first message.
                    if (!result.ContainsKey(mr.Codigo))
                        result.Add(mr.Codigo, $"{mr.Mensagem}{Environment.NewLine}Correção: {mr.Correcao}");
                    else if (itens is ConsultarLoteRpsRespostaListaNfse || itens is tcCancelamentoNfse)
                        Xml = webMethodReturn.ToString();
                    else if (itens is tcRetCancelamento)
                        Xml = webMethodReturn.ToString();
                }
            }
            return result;
        }

        /// <summary>
        /// Checks the query response name first, then the batch-send response name. Any other text
        /// is parsed as a cancellation response.
        /// </summary>
        private object GetItens(string xmlWebMethodReturn)
        {
            if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta"))
                return XmlUtils.Deserializar<ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item;
            else if (xmlWebMethodReturn.Contains("EnviarLoteRpsSincronoResposta"))
                return XmlUtils.Deserializar<EnviarLoteRpsSincronoResposta>(xmlWebMethodReturn).Item;
            else
                return XmlUtils.Deserializar<CancelarNfseResposta>(xmlWebMethodReturn).Item;
        }

        #endregion Private Methods

        #region Protected Methods

        /// <summary>
        /// These names are what the base class uses to locate the service and its transmit, query
        /// and cancel methods.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "NfseServicesService";
            TrasmitirWebServiceMethodName = "EnviarLoteRpsSincronoEnvio";
            ConsultarWebServiceMethodName = "ConsultarLoteRpsEnvio";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        /// <summary>
        /// Production and test environments use different WSDL addresses.
        /// </summary>
        protected override string GetWsdl()
        {
            return (Ambiente == Ambiente.Producao ? "https://isse.maringa.pr.gov.br/ws/?wsdl" : "https://isseteste.maringa.pr.gov.br/ws/?wsdl");
        }

        /// <summary>
        /// Without a protocol, the reply is replaced by its message dictionary; GetMensagensRetorno
        /// later returns that dictionary unchanged.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            var prot = GetProtocolo(webMethodReturn);
            if (String.IsNullOrEmpty(prot))
                return GetMensagensRetorno(webMethodReturn);
            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetXmlEnviarLoteRpsEnvio() };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        /// <summary>
        /// Creates NFSETransmitir when absent, because GetConsultarLoteRpsEnvio reads the provider
        /// from it.
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();
            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            return new object[] { GetConsultarLoteRpsEnvio(dados.Protocolo) };
        }

        #endregion Protected Methods

        #region Public Methods

        /// <summary>
        /// Calls the generated proxy directly at a fixed endpoint, whatever Ambiente says, instead
        /// of the base class's WSDL path.
        /// </summary>
        public override NFSERetorno Cancelar(NFSECancelar dados)
        {
            DefinirProtocolosTlsSsl();
            var cls = new NfseServicesService();
            cls.Url = @"https://nfse-ws.ecity.maringa.pr.gov.br/v2.01/";
            cls.UseDefaultCredentials = true;
            // The certificate is attached for TLS client authentication, separately from the XML
            // signature inside the request.
            cls.ClientCertificates.Add(Certificado);
            return GetNFSERetorno(cls.CancelarNfse(GetXmlCancelarNfseEnvio(dados)));
        }

        /// <summary>
        /// Xml holds the raw reply only for a query with no messages, and otherwise the stored Xml,
        /// such as the signed batch after Transmitir. For example, a query reply that yields one
        /// message code keeps the stored Xml.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
               return new NFSERetorno
               {
                   Mensagens = GetMensagensRetorno(webMethodReturn),
                   Protocolo = GetProtocolo(webMethodReturn),
                   Xml = !(CurrentOperation != Operation.Consultar || GetMensagensRetorno(webMethodReturn).Count > 0) ? webMethodReturn.ToString() : Xml,
                   XmlConsulta = webMethodReturn.ToString()
               };
            }
            catch
            {
                // If parsing throws, only Xml is filled, with the raw reply, and no messages are
                // reported.
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString()
                };
            }
        }

        /// <summary>
        /// ServicePointManager is process-wide, so these protocol and Expect100Continue settings
        /// affect every later connection in the application, not just this service.
        /// </summary>
        private void DefinirProtocolosTlsSsl()
        {
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Ssl3 | System.Net.SecurityProtocolType.Tls |
            System.Net.SecurityProtocolType.Tls11 | System.Net.SecurityProtocolType.Tls12;
            System.Net.ServicePointManager.Expect100Continue = true;
        }

        /// <summary>
        /// CurrentOperation is set first, so GetNFSERetorno returns the reply itself as Xml.
        /// NFSETransmitir is replaced, dropping earlier transmit data, and only the provider's
        /// CPF/CNPJ and IM are copied.
        /// </summary>
        public override NFSERetorno Consultar(NFSEConsultar dados)
        {
            CurrentOperation = Operation.Consultar;
            NFSETransmitir = new NFSETransmitir();
            NFSETransmitir.Prestador = new Prestador();
            NFSETransmitir.Prestador.CPFCNPJ = dados.Prestador.CPFCNPJ;
            NFSETransmitir.Prestador.IM = dados.Prestador.IM;
            DefinirProtocolosTlsSsl();
            var cls = new NfseServicesService();
            cls.Url = @"https://nfse-ws.ecity.maringa.pr.gov.br/v2.01/";
            cls.UseDefaultCredentials = true;
            cls.ClientCertificates.Add(Certificado);
            return GetNFSERetorno(cls.ConsultarLoteRps(GetConsultarLoteRpsEnvio(dados.Protocolo)));
        }

        /// <summary>
        /// GetXmlEnviarLoteRpsEnvio runs before the request is sent and stores the signed batch in
        /// Xml, which is what GetNFSERetorno returns as Xml for this operation.
        /// </summary>
        public override NFSERetorno Transmitir(NFSETransmitir dados)
        {
            NFSETransmitir = dados;
            DefinirProtocolosTlsSsl();
            var cls = new NfseServicesService();
            cls.Url = @"https://nfse-ws.ecity.maringa.pr.gov.br/v2.01/";
            cls.UseDefaultCredentials = true;
            cls.ClientCertificates.Add(Certificado);
            return GetNFSERetorno(cls.EnviarLoteRpsSincrono(GetXmlEnviarLoteRpsEnvio()));
        }

        #endregion Public Methods
    }
}
