/*
 * Issues, queries and cancels service invoices through the NfseService SOAP client. Each public
 * operation sets process-wide TLS options, builds a typed request signed with the instance's
 * certificate, calls the service and passes the reply to TratarRetornoNfse. The Busca* methods
 * build the request top-down from NFSETransmitir or from the operation's argument. Reply handling
 * picks a handler by reply type, fills a code-to-message dictionary and leaves an XML string in
 * this.Xml, which TratarRetornoNfse copies into the result. Transmitir must store its input in
 * NFSETransmitir, and Cancelar in _nfseCancelar, before anything is built, because the builders
 * and reply handlers read those members, not parameters.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss
{
    using Mivorio.PequenasEmpresas.DocumentosEletronicos.BlumenalWebService;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Enums;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
    using Mivorio.PequenasEmpresas.Utils;
    using System;
    using System.Collections.Generic;
    using System.Net;
    using System.Net.Security;
    using System.Security.Cryptography.X509Certificates;
    using CodigosEstados = Mivorio.PequenasEmpresas.Utils.Resources.Enums.UnidadeFederativa;

    /// <summary>
    /// Overrides the public Transmitir, Cancelar and Consultar operations with direct calls on the
    /// generated client. The certificate given to the constructor is read back through the
    /// inherited Certificado member, both as the TLS client certificate and as the signing key.
    /// </summary>
    internal sealed class NotaSimpliss : NotaEletronicaServico
    {
        public int contadorServico = 0;
        /// <summary>
        /// Set by Cancelar before the call and read by the cancellation reply handlers, which
        /// rebuild the cancellation request from it to produce the returned XML.
        /// </summary>
        private NFSECancelar _nfseCancelar;

        /// <summary>
        /// Does no setup of its own; everything is handed to the base constructor.
        /// </summary>
        public NotaSimpliss(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao) : base(certificado, ambiente, NFSEConfiguracao)
        {
        }

        /// <summary>
        /// Called at the start of every public operation, before the client is created, so the
        /// settings are in place for the request that follows.
        /// </summary>
        private void DefinirProtocolosTlsSsl()
        {
            // ServicePointManager is static, so these protocol flags apply to every later HTTP
            // connection in the process, not only to this client.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
            // The server certificate is accepted only when the platform reports no policy errors;
            // a name mismatch or an untrusted chain makes the call fail.
            ServicePointManager.ServerCertificateValidationCallback = delegate (object s, X509Certificate c, X509Chain x, SslPolicyErrors e)
            {
                return e == SslPolicyErrors.None;
            };
            // Process-wide like the two settings above.
            ServicePointManager.Expect100Continue = true;
        }

        /// <summary>
        /// Date drops the time of day, so an emission at 15:30 is sent as midnight of the same day.
        /// Status goes out as the numeric value of the stored enum.
        /// </summary>
        private tcInfRps BuscarInformacaoRps()
        {
            return new tcInfRps
            {
                IdentificacaoRps = this.BuscarIdentificacaoRps(),
                DataEmissao = NFSETransmitir.DataEmissao.Date,
                Status = (sbyte)NFSETransmitir.Status,
                Id = NFSETransmitir.Numero
            };
        }

        /// <summary>
        /// Number and series come from the stored RPS; Tipo is always 1.
        /// </summary>
        private tcIdentificacaoRps BuscarIdentificacaoRps()
        {
            return new tcIdentificacaoRps
            {
                Numero = NFSETransmitir.Numero,
                Serie = NFSETransmitir.Serie,
                Tipo = 1
            };
        }

        /// <summary>
        /// Deductions, other withholdings and the conditional discount are rounded by formatting
        /// with "N2" and parsing back, both in the current culture. For example, 10.456 becomes
        /// "10.46" and then 10.46.
        /// </summary>
        private tcValoresDeclaracaoServico BuscarValoresDeclaracaoServico()
        {
            // Each Specified flag set to true makes the serializer emit the matching element, even
            // when its value is zero. ValorIss and Aliquota carry the stored values only when
            // OptanteSimplesNacional is Sim; otherwise both go out as 0.
            return new tcValoresDeclaracaoServico
            {
                ValorServicos = NFSETransmitir.Servico.ValorServico,
                ValorDeducoes = Convert.ToDecimal(NFSETransmitir.Servico.ValorDeducoes.ToString("N2")),
                ValorDeducoesSpecified = true,
                ValorPis = NFSETransmitir.Servico.ValorPis,
                ValorPisSpecified = true,
                ValorCofins = NFSETransmitir.Servico.ValorCofins,
                ValorCofinsSpecified = true,
                ValorInss = NFSETransmitir.Servico.ValorInss,
                ValorInssSpecified = true,
                ValorIr = NFSETransmitir.Servico.ValorIr,
                ValorIrSpecified = true,
                ValorCsll = NFSETransmitir.Servico.ValorCsll,
                ValorCsllSpecified = true,
                OutrasRetencoes = Convert.ToDecimal(NFSETransmitir.Servico.OutrasRetencoes.ToString("N2")),
                OutrasRetencoesSpecified = true,
                DescontoCondicionado = Convert.ToDecimal(NFSETransmitir.Servico.DescontoCondicionado.ToString("N2")),
                DescontoCondicionadoSpecified = true,
                DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado,
                DescontoIncondicionadoSpecified = true,
                ValTotTributos = 0.00m,
                ValTotTributosSpecified = true,
                ValorIss = NFSETransmitir.OptanteSimplesNacional == Confirmacao.Sim ? NFSETransmitir.Servico.ValorIss : 0,
                Aliquota = NFSETransmitir.OptanteSimplesNacional == Confirmacao.Sim ? NFSETransmitir.Servico.Aliquota : 0,
                AliquotaSpecified = true,
                ValorIssSpecified = true
            };
        }

        /// <summary>
        /// Both CodigoMunicipio and MunicipioIncidencia use the same rule: the provider's
        /// municipality when NaturezaOperacao is NotTributMunic, otherwise the customer's.
        /// </summary>
        private tcDadosServico BuscarServico()
        {
            // IssRetido, ExigibilidadeISS and CodigoPais are fixed values, not taken from the
            // input.
            return new tcDadosServico
            {
                Valores = this.BuscarValoresDeclaracaoServico(),
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                CodigoMunicipio = NFSETransmitir.NaturezaOperacao == NaturezaOperacao.NotTributMunic ? NFSETransmitir.Prestador.CodigoMunicipio : NFSETransmitir.Tomador.CodigoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                IssRetido = 2,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ExigibilidadeISS = 1,
                MunicipioIncidencia = NFSETransmitir.NaturezaOperacao == NaturezaOperacao.NotTributMunic ? NFSETransmitir.Prestador.CodigoMunicipio : NFSETransmitir.Tomador.CodigoMunicipio,
                NumeroProcesso = NFSETransmitir.Servico.NumeroProcesso,
                CodigoCnaeSpecified = true,
                CodigoMunicipioSpecified = true,
                MunicipioIncidenciaSpecified = true,
                CodigoPais = 1058,
                CodigoPaisSpecified = true
            };
        }

        /// <summary>
        /// Enum.Parse on UF is case-sensitive and accepts either a member name or a numeric string;
        /// ToString returns the member name. An unknown name throws while the request is being
        /// built, which happens before TratarRetornoNfse, so the exception reaches the caller of
        /// Transmitir.
        /// </summary>
        private tcDadosTomador BuscarDadosTomador()
        {
            return new tcDadosTomador
            {
                IdentificacaoTomador = this.BuscarIdentificacaoTomador(),
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                Endereco = new tcEndereco
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Complemento = NFSETransmitir.Tomador.Endereco.Complemento,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = (Enum.Parse(typeof(CodigosEstados), NFSETransmitir.Tomador.Endereco.UF)).ToString(),
                    CodigoPais = NFSETransmitir.Tomador.Endereco.CodigoPais,
                    Cep = NFSETransmitir.Tomador.Endereco.CEP,
                    CodigoMunicipioSpecified = true,
                    CodigoPaisSpecified = true
                },
                Contato = new tcContato
                {
                    Telefone = NFSETransmitir.Tomador.Telefone,
                    Email = NFSETransmitir.Tomador.Email
                }
            };
        }

        /// <summary>
        /// A document longer than 11 characters is tagged as CNPJ, otherwise as CPF; for example,
        /// 14 digits gives Cnpj and 11 digits gives Cpf.
        /// </summary>
        private tcIdentificacaoTomador BuscarIdentificacaoTomador()
        {
            // An empty municipal registration becomes null. The provider's version does the
            // reverse and turns null into an empty string.
            return new tcIdentificacaoTomador
            {
                CpfCnpj = new tcCpfCnpj()
                {
                    ItemElementName = (NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf),
                    Item = NFSETransmitir.Tomador.CPFCNPJ
                },
                InscricaoMunicipal = NFSETransmitir.Tomador.IM != "" ? NFSETransmitir.Tomador.IM : null
            };
        }

        /// <summary>
        /// Same CPF/CNPJ length rule as the customer. A null IM is sent as an empty string.
        /// </summary>
        private tcIdentificacaoPrestador BuscarIdentificacaoPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                CpfCnpj = new tcCpfCnpj()
                {
                    ItemElementName = (NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf),
                    Item = NFSETransmitir.Prestador.CPFCNPJ
                },
                InscricaoMunicipal = NFSETransmitir.Prestador.IM ?? ""
            };
        }

        /// <summary>
        /// Assembles the signed declaration from the RPS, service, provider and customer builders.
        /// Id is "Rps" followed by the RPS number, and the signature reference must match it.
        /// </summary>
        private tcInfDeclaracaoPrestacaoServico BuscarInformacaoDeclaracaoPrestacaoServico()
        {

            var informacao = new tcInfDeclaracaoPrestacaoServico
            {
                Rps = this.BuscarInformacaoRps(),
                Competencia = NFSETransmitir.DataCompetencia.Date,
                Servico = this.BuscarServico(),
                Prestador = this.BuscarIdentificacaoPrestador(),
                Tomador = this.BuscarDadosTomador(),
                RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                IncentivoFiscal = 1,
                Id = "Rps" + NFSETransmitir.Numero
            };

            return informacao;
        }

        /// <summary>
        /// The signature is computed over a second instance built from the same NFSETransmitir, so
        /// both builds must come out identical. The reference "Rps" + Numero matches the Id set in
        /// BuscarInformacaoDeclaracaoPrestacaoServico.
        /// </summary>
        private tcDeclaracaoPrestacaoServico BuscarDeclaracaoPrestacaoServico()
        {
            return new tcDeclaracaoPrestacaoServico
            {
                InfDeclaracaoPrestacaoServico = this.BuscarInformacaoDeclaracaoPrestacaoServico(),
                Signature = XmlUtils.GetSignature<SignatureType>(this.BuscarInformacaoDeclaracaoPrestacaoServico(), "Rps" + NFSETransmitir.Numero, Certificado)
            };
        }

        /// <summary>
        /// Builds and signs the whole send request again on each call. It is called both for
        /// sending and later for serializing the returned XML, so NFSETransmitir must be unchanged
        /// in between for the two to match.
        /// </summary>
        private GerarNfseEnvio BuscarRpsEnvio()
        {
            return new GerarNfseEnvio
            {
                Rps = this.BuscarDeclaracaoPrestacaoServico()
            };
        }

        /// <summary>
        /// Handles a generation reply that carries the issued invoice. It always returns an empty
        /// dictionary, because success has no messages.
        /// </summary>
        private Dictionary<string, string> TratarMensagemRetornoTransmissao(object retornoWebService)
        {
            // Starts from an empty tcCompNfse so that the Nfse check below is false when the reply
            // holds something else.
            tcCompNfse tcCompNfse = new tcCompNfse();
            if ((retornoWebService as GerarNfseResposta).Item is GerarNfseRespostaListaNfse)
                tcCompNfse = ((retornoWebService as GerarNfseResposta).Item as GerarNfseRespostaListaNfse).CompNfse;

            if (tcCompNfse.Nfse != null)
            {
                // Serializes the request before Numero is overwritten on the next line, so the XML
                // keeps the RPS number that was sent. Reversing the order would put the invoice
                // number into the serialized request.
                this.Xml = XmlUtils.SerializarToXmlDocument(this.BuscarRpsEnvio(), true).InnerXml;
                // From here on, NFSETransmitir.Numero and Protocolo both hold the number of the
                // issued invoice. TratarRetornoNfse reads Protocolo right after this.
                NFSETransmitir.Numero = tcCompNfse.Nfse.InfNfse.Numero;
                NFSETransmitir.Protocolo = tcCompNfse.Nfse.InfNfse.Numero;
            }
            
            return new Dictionary<string, string>();
        }

        /// <summary>
        /// Método que trata a mensagem de retorno no caso de transmissão das NFSe.
        /// </summary>
        /// <param name="retornoWebService">Retorno do WebService</param>
        /// <returns>Retorna um local com o código de erro e uma mensagem</returns>
        private Dictionary<string, string> TratarMensagemRetorno(object retornoWebService)
        {
            // Collects the service's error messages for a generation request that was rejected.
            Dictionary<string, string> retorno = new Dictionary<string, string>();

            if ((retornoWebService as GerarNfseResposta).Item is GerarNfseRespostaListaMensagemRetorno)
            {
                foreach (tcMensagemRetorno item in ((retornoWebService as GerarNfseResposta).Item as GerarNfseRespostaListaMensagemRetorno).MensagemRetorno)
                {
                    // When a code repeats, the first message is kept and later ones are dropped.
                    // The stored text is Mensagem followed directly by Correcao, with no
                    // separator.
                    if (!retorno.ContainsKey(item.Codigo))
                        retorno.Add(item.Codigo, item.Mensagem + item.Correcao);
                }
            }

            // A rejected generation returns no XML.
            this.Xml = "";

            return retorno;
        }

        /// <summary>
        /// Método que trata a mensagem de retorno no caso de cancelamento das NFSe.
        /// </summary>
        /// <param name="retornoWebService">Retorno do WebService</param>
        /// <returns>Retorna um local com o código de erro e uma mensagem</returns>
        private Dictionary<string, string> TratarMensagemRetornoCancelamento(object retornoWebService)
        {
            // Collects the messages of a cancellation reply, using the same first-code-wins rule
            // as TratarMensagemRetorno.
            Dictionary<string, string> retorno = new Dictionary<string, string>();

            if ((retornoWebService as CancelarNfseResposta).Item is CancelarNfseRespostaListaMensagemRetorno)
            {
                foreach (tcMensagemRetorno item in ((retornoWebService as CancelarNfseResposta).Item as CancelarNfseRespostaListaMensagemRetorno).MensagemRetorno)
                {
                    if (!retorno.ContainsKey(item.Codigo))
                        retorno.Add(item.Codigo, item.Mensagem + item.Correcao);
                }
            }

            // The returned XML is the cancellation request rebuilt from _nfseCancelar, which is
            // why Cancelar has to set that field before calling the service.
            this.Xml = XmlUtils.SerializarToXmlDocument(this.BuscarPedidoCancelamento(_nfseCancelar), true).InnerXml;

            return retorno;
        }

        /// <summary>
        /// Método que trata a mensagem de retorno no caso de consulta das NFSe.
        /// </summary>
        /// <param name="retornoWebService">Retorno do WebService</param>
        /// <returns>Retorna um local com o código de erro e uma mensagem</returns>
        private Dictionary<string, string> TratarMensagemRetornoConsulta(object retornoWebService)
        {
            // Serializes the cancellation record when the queried invoice has one, otherwise the
            // invoice itself.
            this.Xml = (retornoWebService is tcCompNfse) && ((retornoWebService as tcCompNfse).NfseCancelamento != null) ?
                XmlUtils.SerializarToXmlDocument((retornoWebService as tcCompNfse).NfseCancelamento, true).InnerXml :
                XmlUtils.SerializarToXmlDocument((retornoWebService as tcCompNfse).Nfse, true).InnerXml;

            // Replaces every occurrence of the type name tcCancelamentoNfse in the text with
            // NfseCancelamento.
            this.Xml = this.Xml.Replace("tcCancelamentoNfse", "NfseCancelamento");

            return new Dictionary<string, string>();
        }

        /// <summary>
        /// Busca o retorno do WebService e o trata.
        /// </summary>
        /// <param name="retornoWebService">Retorno do WebService</param>
        /// <returns>Retorna a mensagem de retorno tratada da NFSe</returns>
        private Dictionary<string, string> BuscarMensagensRetorno(object retornoWebService)
        {
            // Chooses the handler from the reply type together with its Item type. Checks run in
            // this order, and the first match returns.
            if ((retornoWebService is ConsultarNfseRpsResposta) && (retornoWebService as ConsultarNfseRpsResposta).Item is tcCompNfse)
                return this.TratarMensagemRetornoConsulta((retornoWebService as ConsultarNfseRpsResposta).Item as tcCompNfse);

            // Cancellation replies that carry messages; these are treated as errors.
            if ((retornoWebService is CancelarNfseResposta) && (retornoWebService as CancelarNfseResposta).Item is CancelarNfseRespostaListaMensagemRetorno)
                return this.TratarMensagemRetornoCancelamento(retornoWebService);

            // Generation replies with a message list: a rejected RPS.
            if ((retornoWebService is GerarNfseResposta) && (retornoWebService as GerarNfseResposta).Item is GerarNfseRespostaListaMensagemRetorno)
                return this.TratarMensagemRetorno(retornoWebService);

            // Generation replies that carry the issued invoice.
            if ((retornoWebService is GerarNfseResposta) && (retornoWebService as GerarNfseResposta).Item is GerarNfseRespostaListaNfse)
                return this.TratarMensagemRetornoTransmissao(retornoWebService);

            // A successful cancellation returns no messages, but still stores the rebuilt
            // cancellation request as the XML.
            if ((retornoWebService is CancelarNfseResposta) && (retornoWebService as CancelarNfseResposta).Item is tcRetCancelamento)
                this.Xml = XmlUtils.SerializarToXmlDocument(this.BuscarPedidoCancelamento(_nfseCancelar), true).InnerXml;

            // Any other reply, such as a query without a tcCompNfse, gives an empty dictionary and
            // leaves this.Xml unchanged from before.
            return new Dictionary<string, string>();
        }

        /// <summary>
        /// Método que busca o retorno da NFSe e retorna a classe NFSERetorno
        /// </summary>
        /// <param name="retornoWebService">Retorno do WebService</param>
        /// <returns>Retorna a classe de NFSERetorno</returns>
        private NFSERetorno TratarRetornoNfse(object retornoWebService)
        {
            // Only failures in handling the reply are caught here. Failures while building the
            // request or calling the service happen earlier, in the public operations, and reach
            // the caller.
            try
            {
                // Initializers run in order, so Mensagens runs first and sets this.Xml and the
                // protocol before they are read. Xml and XmlConsulta get the same string. Cancelar
                // and Consultar do not assign NFSETransmitir, so Protocolo shows whatever an
                // earlier Transmitir left there, or "" if it is null.
                return new NFSERetorno
                {
                    Mensagens = this.BuscarMensagensRetorno(retornoWebService),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = this.Xml,
                    XmlConsulta = this.Xml
                };
            }
            catch (Exception ex)
            {
                // The exception becomes a single message keyed by its type name. When
                // NFSETransmitir is set, the XML is the send request, rebuilt and signed again.
                return new NFSERetorno
                {
                    Mensagens = new Dictionary<string, string> { { ex.GetType().Name, ex.Message } },
                    Xml = NFSETransmitir != null ? XmlUtils.SerializarToXmlDocument(this.BuscarRpsEnvio(), true).InnerXml : ""
                };
            }
        }

        /// <summary>
        /// Identifies the invoice to cancel by its number, the provider's CPF/CNPJ (same length
        /// rule), municipality and municipal registration.
        /// </summary>
        private tcIdentificacaoNfse BuscarIdentificacaoNfse(NFSECancelar dados)
        {
            return new tcIdentificacaoNfse
            {
                Numero = dados.Numero,

                CpfCnpj = new tcCpfCnpj()
                {
                    ItemElementName = (dados.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf),
                    Item = dados.Prestador.CPFCNPJ
                },

                CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                InscricaoMunicipal = dados.Prestador.IM
            };
        }

        /// <summary>
        /// CodigoCancelamento is always "2". The fixed Id "cancel" is the reference that
        /// BuscarPedidoCancelamento signs.
        /// </summary>
        private tcInfPedidoCancelamento BuscarInformacoesPedidoCancelamento(NFSECancelar dados)
        {
            return new tcInfPedidoCancelamento
            {
                IdentificacaoNfse = this.BuscarIdentificacaoNfse(dados),
                CodigoCancelamento = "2",
                Id = "cancel"
            };
        }

        private tcPedidoCancelamento BuscarPedidoCancelamento(NFSECancelar dados)
        {
            // As with the RPS, the signature covers a second instance built from the same data
            // under the reference "cancel".
            return new tcPedidoCancelamento
            {
                InfPedidoCancelamento = this.BuscarInformacoesPedidoCancelamento(dados),
                Signature = XmlUtils.GetSignature<SignatureType>(this.BuscarInformacoesPedidoCancelamento(dados), "cancel", this.Certificado)
            };
        }

        private CancelarNfseEnvio BuscarNfseCancelar(NFSECancelar dados)
        {
            return new CancelarNfseEnvio
            {
                Pedido = this.BuscarPedidoCancelamento(dados)
            };
        }

        /// <summary>
        /// Stores the input first, because both cancellation reply handlers rebuild the request
        /// from _nfseCancelar.
        /// </summary>
        public override NFSERetorno Cancelar(NFSECancelar dados)
        {
            this._nfseCancelar = dados;
            this.DefinirProtocolosTlsSsl();
            NfseService client = new NfseService();
            // The three operations create an identical client with the same fixed address, default
            // credentials and client certificate.
            client.Url = "https://wsblumenau.simplissweb.com.br/nfseservice.svc?wsdl";
            client.UseDefaultCredentials = true;
            client.ClientCertificates.Add(this.Certificado);

            // The request is built and signed before the call. An exception from building it, or
            // from the service call, is not turned into an NFSERetorno.
            return this.TratarRetornoNfse(client.CancelarNfse(this.BuscarNfseCancelar(dados)));
        }

        /// <summary>
        /// Same shape as BuscarIdentificacaoPrestador, but reads the provider from the query
        /// argument instead of NFSETransmitir.
        /// </summary>
        private tcIdentificacaoPrestador BuscarIdentificacaoPrestadorConsulta(NFSEConsultar dados)
        {
            return new tcIdentificacaoPrestador
            {
                CpfCnpj = new tcCpfCnpj()
                {
                    ItemElementName = (dados.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf),
                    Item = dados.Prestador.CPFCNPJ
                },
                InscricaoMunicipal = dados.Prestador.IM ?? ""
            };
        }

        /// <summary>
        /// Tipo is fixed at 1, matching the value used when the RPS is sent.
        /// </summary>
        private tcIdentificacaoRps BuscarRpsConsulta(NFSEConsultar dados)
        {
            return new tcIdentificacaoRps
            {
                Numero = dados.identificacaoRps.Numero,
                Serie = dados.identificacaoRps.Serie,
                Tipo = 1
            };
        }

        /// <summary>
        /// The signature covers only the RPS identification and uses an empty reference id.
        /// </summary>
        private ConsultarNfseRpsEnvio BuscarNfseRpsEnvio(NFSEConsultar dados)
        {
            return new ConsultarNfseRpsEnvio
            {
                Prestador = this.BuscarIdentificacaoPrestadorConsulta(dados),
                IdentificacaoRps = this.BuscarRpsConsulta(dados),
                Signature = XmlUtils.GetSignature<SignatureType>(this.BuscarRpsConsulta(dados), "", 
                    this.Certificado)
            };
        }

        /// <summary>
        /// Builds a lot query keyed by dados.Protocolo. Its signature, like the RPS query's, covers
        /// the RPS identification with an empty reference.
        /// </summary>
        private ConsultarLoteRpsEnvio BuscarLoteRpsResposta(NFSEConsultar dados)
        {
            return new ConsultarLoteRpsEnvio
            {
                Prestador = this.BuscarIdentificacaoPrestadorConsulta(dados),
                Protocolo = dados.Protocolo,
                Signature = XmlUtils.GetSignature<SignatureType>(this.BuscarRpsConsulta(dados), "",
                    this.Certificado)
            };
        }

        /// <summary>
        /// Queries a single invoice by RPS. The reply goes through the tcCompNfse branch of
        /// BuscarMensagensRetorno.
        /// </summary>
        public override NFSERetorno Consultar(NFSEConsultar dados)
        {
            this.DefinirProtocolosTlsSsl();
            NfseService client = new NfseService();
            client.Url = "https://wsblumenau.simplissweb.com.br/nfseservice.svc?wsdl";
            client.UseDefaultCredentials = true;
            client.ClientCertificates.Add(this.Certificado);

            return this.TratarRetornoNfse(client.ConsultarNfseRps(this.BuscarNfseRpsEnvio(dados)));
        }

        /// <summary>
        /// Assigning NFSETransmitir must come first, because every builder reached from
        /// BuscarRpsEnvio, and the protocol in the result, read that member.
        /// </summary>
        public override NFSERetorno Transmitir(NFSETransmitir dados)
        {
            NFSETransmitir = dados;
            this.DefinirProtocolosTlsSsl();
            NfseService client = new NfseService();
            client.Url = "https://wsblumenau.simplissweb.com.br/nfseservice.svc?wsdl";
            client.UseDefaultCredentials = true;
            client.ClientCertificates.Add(this.Certificado);
            
            return this.TratarRetornoNfse(client.GerarNfse(this.BuscarRpsEnvio()));
        }

        #region Not implemented

        /// <summary>
        /// The three public operations build and send their own requests without calling these
        /// hooks. The others below throw NotSupportedException if called.
        /// </summary>
        protected override void InitializeParameters()
        {
        }

        protected override string GetWsdl()
        {
            throw new NotSupportedException();
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            throw new NotSupportedException();
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            throw new NotSupportedException();
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            throw new NotSupportedException();
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            throw new NotSupportedException();
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            throw new NotSupportedException();
        }
        #endregion Not implemented
    }
}
