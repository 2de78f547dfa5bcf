/*
 * Builds and signs the XML messages for a municipal service-invoice (NFS-e) web service, sends
 * them through the base class, and turns the replies into a common result. Transmission serializes
 * a batch holding one RPS, signs that RPS, and stores the sent XML in Xml. It then reads the
 * protocol from the reply, waits, and queries the batch with that protocol. Cancellation and
 * consultation build their own signed envelopes, and consultation first fills NFSETransmitir so
 * the shared builders can read the provider's data. Replies are classified by their root element
 * name: error lists become a code-to-message dictionary, and success payloads replace Xml with the
 * raw reply.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using PropertiesResources = Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties.Resources;
using _NFSE_Resources_Class = Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using _NFSE_Resources_Class_Abstract = Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using _NFSE_Resources_Enums = Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using _NFSE_Publica_Resources_Class = Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica
{
    /// <summary>
    /// Provider implementation of the base template. The base calls the protected overrides to get
    /// call parameters and to interpret replies, while the private builders read the invoice and
    /// provider data from NFSETransmitir.
    /// </summary>
    internal sealed class NotaPublica : _NFSE_Resources_Class_Abstract.NotaEletronicaServico
    {
        #region Constructors

        public NotaPublica(X509Certificate2 certificado, Ambiente ambiente
            , _NFSE_Resources_Class.NFSEConfiguracao NFSEConfiguracao)
            : base(certificado, ambiente, NFSEConfiguracao)
        { 
        }

        #endregion

        #region Methods

        /// <summary>
        /// Builds a signed request for the processing status of a batch, identified by its
        /// protocol. The signature reference points at the provider element through its fixed id
        /// "assinar".
        /// </summary>
        private string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
        {
            var objToSerialize = new _NFSE_Publica_Resources_Class.ConsultarSituacaoLoteRpsEnvio()
            {
                Protocolo = protocolo,
                Prestador = new _NFSE_Publica_Resources_Class.tcIdentificacaoPrestador
                {
                    id = "assinar",
                    Cnpj = this.NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = this.NFSETransmitir.Prestador.IM
                }
            };
            // The signature is computed only after every field is set, because any later change to
            // the object would no longer match the digest. The id passed in must equal the id
            // attribute of the element being referenced.
            objToSerialize.Signature = XmlUtils.GetSignature<_NFSE_Publica_Resources_Class.SignatureType>(objToSerialize, objToSerialize.Prestador.id, this.Certificado);

            // Passes both the provider schema resource and the XML-DSig schema resource to GetXml
            // together with the object.
            return this.GetXml(objToSerialize, PropertiesResources.Publica_nfse, PropertiesResources.publica_xmldsig_core_schema20020212);
        }

        /// <summary>
        /// Builds the transmission batch. QuantidadeRps is fixed at 1 to match the single-element
        /// array from GetListaRps. The batch number reuses the invoice number.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var objToSerialize = new _NFSE_Publica_Resources_Class.EnviarLoteRpsEnvio()
            {
                LoteRps = new _NFSE_Publica_Resources_Class.tcLoteRps()
                {
                    versao = "1.00",
                    QuantidadeRps = 1,
                    NumeroLote = this.NFSETransmitir.Numero, 
                    Cnpj = this.NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = this.NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps()
                }
            };
            // Runs before signing so that whatever it changes on the object is already in place
            // when the RPS digest is taken.
            this.SetSpecifiedProperty(objToSerialize);
            // Only the first RPS is signed, not the whole batch, with the reference pointing at
            // its InfRps id (for example "rps151").
            objToSerialize.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<_NFSE_Publica_Resources_Class.SignatureType>(objToSerialize.LoteRps.ListaRps[0], objToSerialize.LoteRps.ListaRps[0].InfRps.id, this.Certificado);

            // Keeps the sent XML in Xml; GetNFSERetorno returns it as the result Xml unless a
            // later reply replaces it.
            this.Xml = this.GetXml(objToSerialize, PropertiesResources.Publica_nfse, PropertiesResources.publica_xmldsig_core_schema20020212);

            return this.Xml;
        }

        /// <summary>
        /// Reads the protocol from a transmission reply and stores it in NFSETransmitir.Protocolo.
        /// A null reply leaves the stored protocol untouched and returns it as is.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null)
                {
                    var enviarLoteRpsResposta = XmlUtils.Deserializar<_NFSE_Publica_Resources_Class.EnviarLoteRpsResposta>(webMethodReturn.ToString());
                    // ItemsElementName and Items are parallel arrays, so the position of the
                    // Protocolo tag among the names selects the matching value. The result is -1
                    // when the reply carries no protocol, for example when it holds only error
                    // messages.
                    var indice = Array.IndexOf(enviarLoteRpsResposta.ItemsElementName, _NFSE_Publica_Resources_Class.ItemsChoiceType3.Protocolo);

                    // When no protocol is found, the earlier value is kept, and a null earlier
                    // value becomes an empty string. That empty string makes GetReturnTrasmitir
                    // skip the follow-up query.
                    this.NFSETransmitir.Protocolo =
                        (indice != -1 ? enviarLoteRpsResposta.Items[indice].ToString() : 
                            (string.IsNullOrEmpty(this.NFSETransmitir.Protocolo) ? string.Empty : this.NFSETransmitir.Protocolo));
                }
                return this.NFSETransmitir.Protocolo;
            }
            catch
            {
                // Any failure, such as a reply that does not deserialize as EnviarLoteRpsResposta,
                // is rethrown with the raw reply text as its message.
                throw new Exception(webMethodReturn.ToString());
            }
        }

        /// <summary>
        /// Builds a signed cancellation request with the fixed id "cancelamento" and the fixed code
        /// "C001". The signature is placed on Pedido and references InfPedidoCancelamento. This
        /// call uses the GetXml overload without schema resources.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(_NFSE_Resources_Class.NFSECancelar dados)
        {
            var objToSerialize = new _NFSE_Publica_Resources_Class.CancelarNfseEnvio
            {
                Pedido = new _NFSE_Publica_Resources_Class.tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new _NFSE_Publica_Resources_Class.tcInfPedidoCancelamento
                    {
                        id = "cancelamento",
                        CodigoCancelamento = "C001",
                        MotivoCancelamento = dados.MotivoCancelamento,
                        IdentificacaoNfse = new _NFSE_Publica_Resources_Class.tcIdentificacaoNfse
                        {
                            Cnpj = dados.Prestador.CPFCNPJ,
                            InscricaoMunicipal = dados.Prestador.IM,
                            Numero = dados.Numero,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio
                        }
                    }
                }
            };
            objToSerialize.Pedido.Signature = XmlUtils.GetSignature<_NFSE_Publica_Resources_Class.SignatureType>(objToSerialize.Pedido, objToSerialize.Pedido.InfPedidoCancelamento.id, this.Certificado);

            return GetXml(objToSerialize);
        }

        /// <summary>
        /// Builds the signed batch query by protocol. It is used both right after transmission and
        /// for an explicit consultation, and it reads the provider's data from NFSETransmitir,
        /// which therefore must be set.
        /// </summary>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            var objToSerialize = new _NFSE_Publica_Resources_Class.ConsultarLoteRpsEnvio
            {
                Prestador = new _NFSE_Publica_Resources_Class.tcIdentificacaoPrestador
                {
                    id = "assinar",
                    Cnpj = this.NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = this.NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo
            };
            objToSerialize.Signature = XmlUtils.GetSignature<_NFSE_Publica_Resources_Class.SignatureType>(objToSerialize, objToSerialize.Prestador.id, this.Certificado);

            return this.GetXml(objToSerialize, PropertiesResources.Publica_nfse, PropertiesResources.publica_xmldsig_core_schema20020212);
        }

        /// <summary>
        /// Any Ambiente other than Producao selects the test endpoint.
        /// </summary>
        private string GetEnderecoWsdl()
        {
            return (Ambiente == Ambiente.Producao ? "http://nfse1.publica.inf.br/cacador_nfse_integracao/Services?wsdl" : "http://nfse-teste.publica.inf.br/cacador_nfse_integracao/Services?wsdl");
        }

        /// <summary>
        /// Chooses the reply type by searching the raw XML for a root name.
        /// ConsultarLoteRpsResposta is tested first, and any text matching neither name is
        /// deserialized as a cancellation reply. For a send reply, only the first item is returned.
        /// </summary>
        private object GetItens(string xmlWebMethodReturn)
        {
            #region Deserialization

            if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta"))
                return XmlUtils.Deserializar<_NFSE_Publica_Resources_Class.ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item;
            else if (xmlWebMethodReturn.Contains("EnviarLoteRpsResposta"))
                return XmlUtils.Deserializar<_NFSE_Publica_Resources_Class.EnviarLoteRpsResposta>(xmlWebMethodReturn).Items[0];

            return XmlUtils.Deserializar<_NFSE_Publica_Resources_Class.CancelarNfseResposta>(xmlWebMethodReturn).Item;

            #endregion
        }

        /// <summary>
        /// Builds the single RPS sent in the batch. The id concatenates "rps" with the number and
        /// series: number 15 and series 1 give "rps151".
        /// </summary>
        private _NFSE_Publica_Resources_Class.tcRps[] GetListaRps()
        {
            return new _NFSE_Publica_Resources_Class.tcRps[1] {
                new _NFSE_Publica_Resources_Class.tcRps()
                {
                    // The emission date is rebuilt from its parts down to seconds, which drops
                    // fractions of a second and gives a DateTime of Unspecified kind.
                    // CondicaoPagamento is filled only when the customer's municipality code is
                    // neither of the two codes listed; otherwise it is left null. Tipo is always
                    // 1.
                    InfRps = new _NFSE_Publica_Resources_Class.tcInfRps()
                    {
                        id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                        IdentificacaoRps = new _NFSE_Publica_Resources_Class.tcIdentificacaoRps
                        {
                           Numero = this.NFSETransmitir.Numero, 
                           Serie = this.NFSETransmitir.Serie,
                           Tipo = 1
                        },
                        DataEmissao = new DateTime(this.NFSETransmitir.DataEmissao.Year, this.NFSETransmitir.DataEmissao.Month, this.NFSETransmitir.DataEmissao.Day, this.NFSETransmitir.DataEmissao.Hour, this.NFSETransmitir.DataEmissao.Minute, this.NFSETransmitir.DataEmissao.Second),
                        NaturezaOperacao = (int)this.NFSETransmitir.NaturezaOperacao,
                        OptanteSimplesNacional = (sbyte)this.NFSETransmitir.OptanteSimplesNacional,
                        IncentivadorCultural = (sbyte)this.NFSETransmitir.IncentivadorCultural,
                        Status = (sbyte)this.NFSETransmitir.Status,
                        Servico = GetServico(),
                        Prestador = GetPrestador(),
                        Tomador = GetTomador(),
                        CondicaoPagamento = (GetTomador().Endereco.CodigoMunicipio != 4208203 && GetTomador().Endereco.CodigoMunicipio != 4214805) ? GetCondicaoPagamento() : null
                    }
                }
            };
        }

        /// <summary>
        /// Flattens the payment conditions into one entry per instalment. Conditions with no
        /// instalments, or of type Outros, are skipped. Condicao is 1 for AVista and 3 for any
        /// other type. For example, one AVista condition with two instalments gives two entries,
        /// both with Condicao 1. An empty list gives an empty array, not null.
        /// </summary>
        private _NFSE_Publica_Resources_Class.tcParcelas[] GetCondicaoPagamento()
        {
            var listaTcParcelas = new List<_NFSE_Publica_Resources_Class.tcParcelas>();

            foreach (var condicaoPagamento in NFSETransmitir.Servico.CondicaoPagamentoList)
            {
                if (condicaoPagamento.QuantidadeParcelas > 0 && condicaoPagamento.TipoCondicaoPagamento != _NFSE_Resources_Enums.TipoCondicaoPagamento.Outros)
                {
                    foreach (_NFSE_Resources_Class.ParcelaNota parcelaNota in condicaoPagamento.Parcelas)
                    {
                        int condicao = 0;
                        if (condicaoPagamento.TipoCondicaoPagamento == _NFSE_Resources_Enums.TipoCondicaoPagamento.AVista)
                        {
                            condicao = 1;
                        }
                        else
                        {
                            condicao = 3;
                        }

                        listaTcParcelas.Add(
                            new _NFSE_Publica_Resources_Class.tcParcelas
                            {
                                Condicao = condicao,
                                Parcela = parcelaNota.NumeroParcela,
                                Valor = parcelaNota.Valor,
                                DataVencimento = parcelaNota.DataVencimento
                            }
                        );
                    }
                }
            }

            return listaTcParcelas.ToArray();
        }

        /// <summary>
        /// A CPFCNPJ longer than 11 characters is tagged as Cnpj and anything shorter as Cpf: a
        /// 14-digit value gives Cnpj, an 11-digit value gives Cpf. CPFCNPJ must not be null,
        /// because its Length is read. The postal code is left-padded to 8 digits, so 1234567
        /// becomes "01234567".
        /// </summary>
        private _NFSE_Publica_Resources_Class.tcDadosTomador GetTomador()
        {
            return new _NFSE_Publica_Resources_Class.tcDadosTomador
            {
                RazaoSocial = this.NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = new _NFSE_Publica_Resources_Class.tcIdentificacaoTomador
                {
                    CpfCnpj = new _NFSE_Publica_Resources_Class.tcCpfCnpj{ 
                        Item = this.NFSETransmitir.Tomador.CPFCNPJ,
                        ItemElementName = (this.NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? _NFSE_Publica_Resources_Class.ItemChoiceType.Cnpj : _NFSE_Publica_Resources_Class.ItemChoiceType.Cpf)
                    },
                    InscricaoMunicipal = this.NFSETransmitir.Tomador.IM
                },
                Endereco = new _NFSE_Publica_Resources_Class.tcEndereco
                {
                    Endereco = this.NFSETransmitir.Tomador.Endereco.Logradouro, 
                    Numero = this.NFSETransmitir.Tomador.Endereco.Numero,
                    Bairro = this.NFSETransmitir.Tomador.Endereco.Bairro,
                    Cep = this.NFSETransmitir.Tomador.Endereco.CEP.ToString().PadLeft(8, '0'),
                    CodigoMunicipio = this.NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = this.NFSETransmitir.Tomador.Endereco.UF
                },
                Contato = new _NFSE_Publica_Resources_Class.tcContato
                {
                    Telefone = this.NFSETransmitir.Tomador.Telefone,
                    Email = this.NFSETransmitir.Tomador.Email
                }
            };
        }

        /// <summary>
        /// Leaves id unset; only the query envelopes give the provider an id to use as a signature
        /// reference.
        /// </summary>
        private _NFSE_Publica_Resources_Class.tcIdentificacaoPrestador GetPrestador()
        {
            return new _NFSE_Publica_Resources_Class.tcIdentificacaoPrestador
            {
                Cnpj = this.NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = this.NFSETransmitir.Prestador.IM
            };
        }

        /// <summary>
        /// For a provider whose municipality code is 4204202, an operation nature in the listed set
        /// reports the municipality where the service was performed, and any other nature reports
        /// the provider's own municipality. For example, nature 108 gives the service municipality,
        /// and nature 101 gives the provider's. Every other provider reports the service
        /// municipality.
        /// </summary>
        private int GetCodigoMunicipio()
        {
            if (NFSETransmitir.Prestador.CodigoMunicipio == 4204202)
            {
                List<int> listaNaturezaTomador = new List<int>() { 102, 108, 110, 113, 114, 115, 116, 117 };
                if (listaNaturezaTomador.Contains((int)NFSETransmitir.NaturezaOperacao))
                    return NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico;
                else
                    return NFSETransmitir.Prestador.CodigoMunicipio;
            }
            else
            {
                return NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico;
            }
        }

        /// <summary>
        /// An empty or null Observacao is sent as null rather than an empty string. The amounts are
        /// copied unchanged, and IssRetido is narrowed to sbyte.
        /// </summary>
        private _NFSE_Publica_Resources_Class.tcDadosServico GetServico()
        {
            return new _NFSE_Publica_Resources_Class.tcDadosServico()
            {
                CodigoMunicipio = GetCodigoMunicipio(),
                Discriminacao = this.NFSETransmitir.Servico.Discriminacao,
                InformacoesComplementares = !string.IsNullOrEmpty(this.NFSETransmitir.Observacao) ? this.NFSETransmitir.Observacao : null,
                ItemListaServico = this.NFSETransmitir.Servico.ItemListaServico,
                Valores = new _NFSE_Publica_Resources_Class.tcValores
                {
                    BaseCalculo = this.NFSETransmitir.Servico.BaseCalculo,
                    IssRetido = (sbyte)this.NFSETransmitir.Servico.IssRetido,
                    ValorServicos = this.NFSETransmitir.Servico.ValorServico,
                    ValorPis = this.NFSETransmitir.Servico.ValorPis,
                    ValorCofins = this.NFSETransmitir.Servico.ValorCofins,
                    ValorCsll = this.NFSETransmitir.Servico.ValorCsll,
                    ValorInss = this.NFSETransmitir.Servico.ValorInss,
                    ValorIr = this.NFSETransmitir.Servico.ValorIr,
                    ValorDeducoes = this.NFSETransmitir.Servico.ValorDeducoes,
                    ValorIss = this.NFSETransmitir.Servico.ValorIss,
                    Aliquota = this.NFSETransmitir.Servico.Aliquota,
                    ValorLiquidoNfse = this.NFSETransmitir.Servico.ValorLiquidoNfse,
                    DescontoIncondicionado = this.NFSETransmitir.Servico.DescontoIncondicionado
                }
            };
        }

        /// <summary>
        /// Returns server messages keyed by Codigo, with the correction appended after a line
        /// break. Codes must be unique within a reply, since Dictionary.Add throws on a repeated
        /// key. A success payload (an NFS-e list or a cancellation) returns an empty dictionary and
        /// stores the raw reply in Xml.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var retorno = new Dictionary<string, string>();

            #region Deserialization

            var itens = this.GetItens(webMethodReturn.ToString());

            if (itens is _NFSE_Publica_Resources_Class.ListaMensagemRetorno)
            {
                foreach (var mensagemRetorno in (itens as _NFSE_Publica_Resources_Class.ListaMensagemRetorno).MensagemRetorno)
                    retorno.Add(mensagemRetorno.Codigo, string.Format("{0}\r\nCorreção: {1}", mensagemRetorno.Mensagem, mensagemRetorno.Correcao));
            }
            else if (itens is _NFSE_Publica_Resources_Class.ConsultarLoteRpsRespostaListaNfse || itens is _NFSE_Publica_Resources_Class.tcCancelamentoNfse)
                this.Xml = webMethodReturn.ToString();

            #endregion

            return retorno;
        }

        #endregion

        #region Overrides

        /// <summary>
        /// Creates a new client on every call, so it always uses the current WSDL address, service
        /// name and certificate.
        /// </summary>
        protected override IWebService GetWebService()
        {
            return new WebService(GetWsdl(), this.ServiceName, this.Certificado);
        }

        /// <summary>
        /// A non-empty configured WSDL address takes precedence. A null configuration or an empty
        /// address falls back to the built-in endpoint for the current environment.
        /// </summary>
        protected override string GetWsdl()
        {
            return string.IsNullOrEmpty(this.ConfiguracaoNFSe?.EnderecoWsdl) ? this.GetEnderecoWsdl() : this.ConfiguracaoNFSe.EnderecoWsdl;
        }

        /// <summary>
        /// Sets the service and method names the base class uses when invoking. Transmission calls
        /// RecepcionarLoteRps, and the follow-up query in GetReturnTrasmitir calls ConsultarLoteRps
        /// directly.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "ServicesService";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetXmlEnviarLoteRpsEnvio() };
        }

        /// <summary>
        /// After a send, blocks the calling thread for five seconds before querying the batch. When
        /// a protocol exists, the query reply replaces the send reply, so GetNFSERetorno sees a
        /// ConsultarLoteRpsResposta. Without a protocol, the send reply, which usually holds error
        /// messages, is returned unchanged.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            var protocolo = this.GetProtocolo(webMethodReturn);

            System.Threading.Thread.Sleep(5000);

            if (!string.IsNullOrEmpty(protocolo))
            {
                return GetWebService()
                    .ExecuteMethod<object>(
                       "ConsultarLoteRps"
                        , new object[] { this.GetConsultarLoteRpsEnvio(protocolo) }
                    );
            }

            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsCancelar(_NFSE_Resources_Class.NFSECancelar dados)
        {
            return new object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        /// <summary>
        /// GetMensagensRetorno runs twice here, and each run deserializes the reply again and may
        /// overwrite Xml. For a consultation with no messages, Xml is the raw reply; otherwise it
        /// is whatever Xml holds by then, either the sent batch or a success payload. Any exception
        /// produces a result carrying only the raw reply as Xml.
        /// </summary>
        protected override _NFSE_Resources_Class.NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            #region Deserialization

            try
            {
                return new _NFSE_Resources_Class.NFSERetorno()
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = this.NFSETransmitir != null ? this.NFSETransmitir.Protocolo : "",
                    Xml = (this.CurrentOperation == Operation.Consultar && GetMensagensRetorno(webMethodReturn).Count <= 0) ? webMethodReturn.ToString() : this.Xml,
                    XmlConsulta = webMethodReturn.ToString()
                };
            }
            catch
            {
                return new _NFSE_Resources_Class.NFSERetorno()
                {
                    Xml = webMethodReturn.ToString()
                };
            }

            #endregion
        }

        /// <summary>
        /// A consultation can run without an earlier transmission, so NFSETransmitir is created if
        /// missing. The protocol and provider are then copied into it, because the query builder
        /// and GetNFSERetorno read them from there.
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(_NFSE_Resources_Class.NFSEConsultar dados)
        {
            if (NFSETransmitir == null)
                NFSETransmitir = new _NFSE_Resources_Class.NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;

            return new object[] { GetConsultarLoteRpsEnvio(dados.Protocolo) };
        }

        #endregion
    }
}
