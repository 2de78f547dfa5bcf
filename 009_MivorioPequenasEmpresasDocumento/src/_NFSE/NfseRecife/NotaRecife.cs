/*
 * Builds, signs and serializes the XML requests that Recife's NFS-e web service expects, and reads
 * its responses back into NFSERetorno objects. The base class calls the overrides at the end of
 * the file. It gets its parameters from InitializeParameters and GetWsdl, request bodies from the
 * GetWebMethodParams methods, and results from GetReturnTrasmitir and GetNFSERetorno. The builders
 * read the shared NFSETransmitir data. That data must be filled before a transmit. A consult fills
 * it itself. A successful transmit stores the returned protocol in it and then runs a lot query
 * with that protocol at once.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseRecife.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Xml.Linq;
using System.Xml.XPath;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseRecife
{
    sealed class NotaRecife : _NFSE.Resources.Class.Abstract.NotaEletronicaServico
    {
        public NotaRecife(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }

        /// <summary>
        /// Builds a one-RPS lot whose lot number is the note number, signs it and stores the
        /// serialized result in Xml. GetNFSERetorno later compares against that stored Xml.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var enviarLoteRpsEnvio = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    Id = "lote",
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Numero,
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps()
                }
            };
            // This runs before either signature is computed, so anything it changes on the object
            // is part of the signed content.
            SetSpecifiedProperty(enviarLoteRpsEnvio);

            // The RPS is signed over its InfRps Id before the lot is signed. The lot signature
            // covers the element with Id "lote", which contains the RPS and its signature, so
            // reversing the two lines would leave the lot signature not matching the final XML.
            enviarLoteRpsEnvio.LoteRps.ListaRps[0].Signature = enviarLoteRpsEnvio.LoteRps.ListaRps[0].GetSignature<SignatureType>(enviarLoteRpsEnvio.LoteRps.ListaRps[0].InfRps.Id, Certificado);
            enviarLoteRpsEnvio.Signature = enviarLoteRpsEnvio.GetSignature<SignatureType>(enviarLoteRpsEnvio.LoteRps.Id, Certificado);

            // Only the transmit request is serialized with the two schema resources. The consult
            // and cancel requests call GetXml without them.
            Xml = GetXml(enviarLoteRpsEnvio, Properties.Resources.Recife_tipos_nfse_v01, Properties.Resources.Recife_xmldsig_core_schema_v01);
            return Xml;
        }

        private tcRps[] GetListaRps()
        {
            return new tcRps[]
            {
                new tcRps
                {
                    // The Id concatenates the note number and series, e.g. number 15 and series
                    // "A1" give "rps15A1". The RPS signature refers to this same Id.
                    InfRps = new tcInfRps
                    {
                        Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                        IdentificacaoRps = new tcIdentificacaoRps
                        {
                            Numero = NFSETransmitir.Numero,
                            Serie = NFSETransmitir.Serie,
                            Tipo = 1
                        },
                        DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day,
                                                   NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second),
                        NaturezaOperacao = (sbyte)NFSETransmitir.NaturezaOperacao,
                        OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                        IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
                        RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                        Status = (sbyte)NFSETransmitir.Status,
                        Servico = GetServico(),
                        Prestador = GetPrestador(),
                        Tomador = GetTomador()
                    }
                }
            };
        }

        /// <summary>
        /// The document type is picked from the length of CPFCNPJ. A 14-character value is tagged
        /// Cnpj and an 11-character one Cpf. Anything longer than 11 counts as a CNPJ.
        /// </summary>
        private tcDadosTomador GetTomador()
        {
            return new tcDadosTomador
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = new tcIdentificacaoTomador
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        Item = NFSETransmitir.Tomador.CPFCNPJ,
                        ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                    }
                },
                Endereco = new tcEndereco
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
                    CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = NFSETransmitir.Tomador.Endereco.UF
                },
                Contato = new tcContato
                {
                    Telefone = NFSETransmitir.Tomador.Telefone,
                    Email = NFSETransmitir.Tomador.Email
                }
            };
        }

        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        private tcDadosServico GetServico()
        {
            return new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                Valores = new tcValores
                {
                    BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                    IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                    ValorServicos = NFSETransmitir.Servico.ValorServico,
                    ValorIr = NFSETransmitir.Servico.ValorIr,
                    ValorIss = NFSETransmitir.Servico.ValorIss,
                    Aliquota = NFSETransmitir.Servico.Aliquota,
                    ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse,
                }
            };
        }

        /// <summary>
        /// Builds a status query for a lot protocol. It has no signature, unlike the transmit and
        /// cancel requests.
        /// </summary>
        private string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
        {
            return GetXml(new ConsultarSituacaoLoteRpsEnvio
            {
                Protocolo = protocolo,
                Prestador = new tcIdentificacaoPrestador
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                }
            });
        }

        /// <summary>
        /// The cancellation code is the enum's integer value as text, e.g. a value of 1 becomes
        /// "1". Only the Pedido is signed, over its InfPedidoCancelamento Id "cancel".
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
                        CodigoCancelamento = ((int)dados.TipoCancelamento).ToString(),
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            Cnpj = dados.Prestador.CPFCNPJ,
                            InscricaoMunicipal = dados.Prestador.IM,
                            Numero = dados.Numero,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio
                        }
                    }
                }
            };

            cancelarNfseEnvio.Pedido.Signature = cancelarNfseEnvio.Pedido.GetSignature<SignatureType>(cancelarNfseEnvio.Pedido.InfPedidoCancelamento.Id, Certificado);
            return GetXml(cancelarNfseEnvio);
        }

        /// <summary>
        /// Extracts the protocol from a transmit response and also stores it in NFSETransmitir. A
        /// null response leaves the stored protocol unchanged and returns it.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null)
                {
                    var retorno = webMethodReturn.ToString().Deserializar<EnviarLoteRpsResposta>();
                    // ItemsElementName and Items are parallel arrays. The index of the Protocolo
                    // entry in the first selects the value in the second. If that entry is
                    // missing, the protocol becomes an empty string.
                    var indice = Array.IndexOf(retorno.ItemsElementName, ItemsChoiceType3.Protocolo);
                    NFSETransmitir.Protocolo = indice != -1 ? retorno.Items[indice].ToString() : string.Empty;
                }

                return NFSETransmitir.Protocolo;
            }
            catch
            {
                // Any failure while reading the response is rethrown with the raw response text as
                // the message, so the service's own reply reaches the caller.
                throw new Exception(webMethodReturn.ToString());
            }
        }

        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            return GetXml(new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo
            });
        }

        /// <summary>
        /// Collects the service's error messages keyed by Codigo. An empty dictionary means the
        /// response carried no MensagemRetorno with text, and GetReturnTrasmitir treats that as
        /// success.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var dicMensagemRetorno = new Dictionary<string, string>();

            // This text check avoids parsing the response as XML when it has no messages at all.
            if (webMethodReturn.ToString().Contains("MensagemRetorno"))
            {
                var mensagensRetorno = webMethodReturn.ToXDocument().Root.XPathSelectElements("MensagemRetorno".ToXPathElement(true));
                foreach (XElement element in mensagensRetorno)
                {
                    // Entries with a blank message are skipped. Messages with a repeated Codigo
                    // are joined under the same key.
                    if (element.GetNodeValue("Mensagem".ToXPathElement()).Trim() != "")
                    {
                        var codigo = element.GetNodeValue("Codigo".ToXPathElement());
                        // A Correcao, when present, is appended after a line break with a
                        // "Correção: " prefix through the formatter passed to GetNodeValue.
                        var mensagem = element.GetNodeValue("Mensagem".ToXPathElement()) + element.GetNodeValue("Correcao".ToXPathElement(), value => "\r\nCorreção: " + value);
                        // For example, two entries with Codigo "E10" and messages "A" and "B" end
                        // as one key "E10" with value "A\r\nB".
                        dicMensagemRetorno[codigo] = dicMensagemRetorno.ContainsKey(codigo) ? dicMensagemRetorno[codigo] + "\r\n" + mensagem : mensagem;
                    }
                }
            }

            return dicMensagemRetorno;
        }

        /// <summary>
        /// Returns the text between the first opening and closing tags with the given name, or an
        /// empty string if the opening tag is absent.
        /// </summary>
        private string GetValorTag(string xml, string name)
        {
            if (xml != null && !string.IsNullOrEmpty(xml) && xml.Contains("<" + name + ">"))
            {
                var valor = xml.Remove(0, xml.IndexOf("<" + name + ">"));
                valor = valor.Remove(valor.IndexOf("</" + name + ">")).Replace("<" + name + ">", "");
                return valor;
            }

            return string.Empty;
        }

        private object GetItens(string xmlWebMethodReturn)
        {
            // The response type is picked by text. Anything that does not contain
            // "ConsultarLoteRpsResposta" is deserialized as a cancel response.
            return xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta") ? xmlWebMethodReturn.Deserializar<ConsultarLoteRpsResposta>().Item : xmlWebMethodReturn.Deserializar<CancelarNfseResposta>().Item;
        }

        protected override string GetWsdl()
        {
            //RECIFE nao existe mais transmissoa em homologacao
            return Ambiente == Ambiente.Producao ? "https://nfse.recife.pe.gov.br/WSNacional/nfse_v01.asmx?wsdl" : "https://nfse.recife.pe.gov.br/WSNacional/nfse_v01.asmx?wsdl";
        }

        protected override void InitializeParameters()
        {
            // The base class uses these names to call the service. GetReturnTrasmitir also reuses
            // ConsultarWebServiceMethodName directly.
            ServiceName = "Nfse_v01";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // Xml keeps the stored request Xml only when that is non-empty and the current
                // operation is not a consult. Otherwise it takes the response text. XmlConsulta
                // always gets the response.
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir == null ? "" : NFSETransmitir.Protocolo,
                    Xml = !(!string.IsNullOrEmpty(Xml) && CurrentOperation != Operation.Consultar) ? webMethodReturn.ToString() : Xml,
                    XmlConsulta = webMethodReturn.ToString()
                };
            }
            catch
            {
                // If building the messages fails, only the raw response is returned, with no
                // messages or protocol.
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString()
                };
            }
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // On success, the transmit result is not the reception response itself but the
            // response of an immediate lot query.
            var errosNota = GetMensagensRetorno(webMethodReturn);
            if (errosNota.Count == 0)
            {
                //Apenas a primeira nota sera usada, dentro da classe TransmissaoPrefeitura.cs();
                //Com isso nao sera necessario dois boxs de protocolo, 
                //dois boxs de justificativa, pois os trataremos como uma unica nota mesmo.
                NFSETransmitir.Protocolo = GetProtocolo(webMethodReturn);
                // The protocol must be stored first, because GetConsultarLoteRpsEnvio builds the
                // query from the shared data's prestador and the protocol passed here.
                return GetWebService().ExecuteMethod<string>(ConsultarWebServiceMethodName, GetConsultarLoteRpsEnvio(NFSETransmitir.Protocolo));
            }
            // When messages exist, the untouched reception response is returned, and no query is
            // made.
            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // A consult can run without a prior transmit. The shared data is created so that
            // GetConsultarLoteRpsEnvio can read Prestador and GetNFSERetorno can read Protocolo.
            if (NFSETransmitir == null) NFSETransmitir = new NFSETransmitir();
            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            return new object[] { GetConsultarLoteRpsEnvio(dados.Protocolo) };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // Building the parameters also signs the request and sets Xml as a side effect.
            return new object[] { GetXmlEnviarLoteRpsEnvio() };
        }
    }
}
