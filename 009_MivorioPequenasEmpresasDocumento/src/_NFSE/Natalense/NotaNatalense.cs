/*
 * Builds, signs and sends service-invoice requests in the ABRASF 1 layout and turns the service's
 * replies into NFSERetorno objects. Transmission runs GetWebMethodParamsTransmitir, then
 * GetXmlEnviarLoteRpsEnvio, which builds a lot holding one RPS from NFSETransmitir, signs it and
 * keeps it in Xml. GetReturnTrasmitir then reads the protocol and, for notes that are not grouped,
 * polls ConsultarLoteRps. Cancelar sends a signed cancel request and then queries the lot. Every
 * request pairs a fixed header with a data XML inside an input object chosen by Ambiente.
 * NFSETransmitir, Xml and CurrentOperation are shared between these steps, so CurrentOperation
 * must be set before messages are built.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Natalense.Resources.Class;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Natalense
{
    internal sealed class NotaNatalense : NotaEletronicaServico
    {
        X509Certificate2 _certificado;
        /// <summary>
        /// Decides whether GetReturnTrasmitir polls for the lot result after a protocol comes back:
        /// it polls only when this is false.
        /// </summary>
        bool NotaAgrupada;

        public NotaNatalense(X509Certificate2 certificado, Ambiente ambiente, bool notaAgrupada)
            : base(certificado, ambiente)
        {
            NotaAgrupada = notaAgrupada;
            _certificado = certificado;
        }

        /// <summary>
        /// Fixed header sent as nfseCabecMsg with every request (transmit, cancel and lot query).
        /// Only the data XML changes between calls.
        /// </summary>
        string GetnfseCabecMsg()
        {
            return "<cabecalho xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\" versao=\"1\" xmlns=\"http://www.abrasf.org.br/ABRASF/arquivos/nfse.xsd\"><versaoDados>1</versaoDados></cabecalho>";
        }

        /// <summary>
        /// Builds the lot with its single RPS and signs it twice, then stores the result in Xml,
        /// which GetNFSERetorno later copies into NFSERetorno.Xml.
        /// </summary>
        string GetXmlEnviarLoteRpsEnvio()
        {
            var dados = new EnviarLoteRpsEnvio();

            dados.LoteRps = new tcLoteRps();
            dados.LoteRps.Id = "lote";
            // Must match the one-element array that GetListaRps returns.
            dados.LoteRps.QuantidadeRps = 1;
            dados.LoteRps.NumeroLote = NFSETransmitir.Numero;
            dados.LoteRps.Cnpj = NFSETransmitir.Prestador.CPFCNPJ;
            dados.LoteRps.InscricaoMunicipal = NFSETransmitir.Prestador.IM;
            dados.LoteRps.ListaRps = GetListaRps();
            // Runs before signing, so the signatures are computed over the lot with its Specified
            // flags already in place.
            SetSpecifiedProperty(dados);

            // The RPS is signed first, referencing InfRps.Id (for example "rps15A"). The lot
            // signature on the next line is computed afterwards, so it covers the RPS signature
            // too.
            dados.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(dados.LoteRps.ListaRps[0], dados.LoteRps.ListaRps[0].InfRps.Id, Certificado);
            dados.Signature = XmlUtils.GetSignature<SignatureType>(dados, dados.LoteRps.Id, Certificado);

            // Serialization is given the two schema resources, while the query and cancel messages
            // pass an empty schema array.
            Xml = GetXml(dados, Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties.Resources.Natalense_nfse, Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties.Resources.Natalense_xmldsig_core_schema20020212);
            return Xml;
        }

        /// <summary>
        /// Takes dados as dynamic so that during a cancel it can read Prestador from the
        /// NFSECancelar passed in. For any other operation, or when dados is null, it uses
        /// NFSETransmitir, which must then be set (GetWebMethodParamsConsultar sees to this).
        /// </summary>
        string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo, dynamic dados)
        {
            if (CurrentOperation != Operation.Cancelar || dados == null)
            {
                dados = NFSETransmitir;
            }

            var consulta = new ConsultarLoteRpsEnvio();
            consulta.Protocolo = protocolo;

            var prestador = new tcIdentificacaoPrestador();
            prestador.Cnpj = dados.Prestador.CPFCNPJ;
            prestador.InscricaoMunicipal = dados.Prestador.IM;
            consulta.Prestador = prestador;

            return GetXml(consulta, new string[0]);
        }

        /// <summary>
        /// CodigoCancelamento is the enum's numeric value as text, so a TipoCancelamento of 2 sends
        /// "2". The fixed Id "cancel" is the reference the signature below points to.
        /// </summary>
        string GetXmlCancelarNfseEnvio(Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.NFSECancelar dados)
        {
            var cancelamento = new CancelarNfseEnvio()
            {
                Pedido = new tcPedidoCancelamento()
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento()
                    {
                        Id = "cancel",
                        CodigoCancelamento = ((int)dados.TipoCancelamento).ToString(),
                        IdentificacaoNfse = new tcIdentificacaoNfse()
                        {
                            Cnpj = dados.Prestador.CPFCNPJ,
                            InscricaoMunicipal = dados.Prestador.IM,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                            Numero = dados.Numero
                        }
                    }
                }
            };

            cancelamento.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(cancelamento.Pedido, cancelamento.Pedido.InfPedidoCancelamento.Id, Certificado);

            return GetXml(cancelamento, new string[0]);
        }

        /// <summary>
        /// Finds the Protocolo entry by its position in ItemsElementName, because Items holds a mix
        /// of choice elements. If no such entry exists, the stored protocol becomes an empty
        /// string. A null reply leaves the protocol already held unchanged.
        /// </summary>
        string GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null)
                {
                    EnviarLoteRpsResposta retorno = XmlUtils.Deserializar<EnviarLoteRpsResposta>(webMethodReturn.ToString());

                    int index = Array.IndexOf(retorno.ItemsElementName, ItemsChoiceType3.Protocolo);
                    NFSETransmitir.Protocolo = index != -1 ? retorno.Items[index].ToString() : string.Empty;
                }

                return NFSETransmitir.Protocolo;
            }
            catch
            {
                // Any failure while parsing is rethrown with the raw reply text as the message. If
                // the reply itself is null, calling ToString here throws a NullReferenceException
                // instead.
                throw new Exception(webMethodReturn.ToString());
            }
        }

        string GetConsultarLoteRpsEnvio(string protocolo)
        {
            return GetXml(new ConsultarLoteRpsEnvio()
            {
                Prestador = new tcIdentificacaoPrestador()
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                },
                Protocolo = protocolo
            }, new string[0]);
        }

        /// <summary>
        /// Builds exactly one RPS with Tipo 1. The Id joins Numero and Serie, so Numero 15 and
        /// Serie "A" give "rps15A".
        /// </summary>
        tcRps[] GetListaRps()
        {
            var ListaRps = new tcRps[1];

            ListaRps[0] = new tcRps()
            {
                InfRps = new tcInfRps()
                {
                    Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                    IdentificacaoRps = new tcIdentificacaoRps()
                    {
                        Numero = NFSETransmitir.Numero,
                        Serie = NFSETransmitir.Serie,
                        Tipo = 1
                    },
                    DataEmissao = new DateTime(
                        NFSETransmitir.DataEmissao.Year,
                        NFSETransmitir.DataEmissao.Month,
                        NFSETransmitir.DataEmissao.Day,
                        NFSETransmitir.DataEmissao.Hour,
                        NFSETransmitir.DataEmissao.Minute,
                        NFSETransmitir.DataEmissao.Second
                        ),
                    NaturezaOperacao = (sbyte)NFSETransmitir.NaturezaOperacao,
                    OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                    IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
                    RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                    Status = (sbyte)NFSETransmitir.Status,
                    Servico = GetServico(),
                    Prestador = GetPrestador(),
                    Tomador = GetTomador(),
                }
            };

            return ListaRps;
        }

        tcDadosTomador GetTomador()
        {
            string incricaoMunicipal = GetInscricaoMunicipalTomador();
            var identificacao = new tcIdentificacaoTomador();
            // The document type comes from its length: 14 digits give Cnpj and 11 digits give Cpf.
            // Only a length above 11 chooses Cnpj.
            identificacao.CpfCnpj = new tcCpfCnpj() { Item = NFSETransmitir.Tomador.CPFCNPJ, ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf};
            if(incricaoMunicipal!="") identificacao.InscricaoMunicipal = incricaoMunicipal;

            return new tcDadosTomador()
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = identificacao,
                Endereco = new tcEndereco()
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro != "" ? NFSETransmitir.Tomador.Endereco.Logradouro : null,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero != "" ? NFSETransmitir.Tomador.Endereco.Numero : null,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro != "" ? NFSETransmitir.Tomador.Endereco.Bairro : null,
                    Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
                    CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = NFSETransmitir.Tomador.Endereco.UF
                },
                Contato = new tcContato()
                {
                    Telefone = NFSETransmitir.Tomador.Telefone != "" ? NFSETransmitir.Tomador.Telefone : null,
                    Email=NFSETransmitir.Tomador.Email != "" ? NFSETransmitir.Tomador.Email : null
                }
            };
        }

        /// <summary>
        /// Returns the tomador's municipal registration only when the tomador's municipality code
        /// equals the prestador's, and null otherwise.
        /// </summary>
        string GetInscricaoMunicipalTomador() {

            if (NFSETransmitir.Tomador.Endereco.CodigoMunicipio == NFSETransmitir.Prestador.CodigoMunicipio)
                return NFSETransmitir.Tomador.IM;
            else
                return null;

        }

        tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador()
            {
                Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = NFSETransmitir.Prestador.IM,
            };
        }

        tcDadosServico GetServico()
        {
            var servico = new tcDadosServico()
            {
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = GetItemListaServico()
            };
            // Amounts are rounded to two places with decimal.Round's default to-even rule: 10.005
            // becomes 10.00 and 10.015 becomes 10.02. When ISS is exempt (Isenta), the ISS value,
            // calculation base and Aliquota are all sent as zero. Aliquota is never rounded.
            servico.Valores = new tcValores()
            {
                ValorServicos = decimal.Round(NFSETransmitir.Servico.ValorServico, 2),
                ValorDeducoes = decimal.Round(NFSETransmitir.Servico.ValorDeducoes, 2),
                ValorPis = decimal.Round(NFSETransmitir.Servico.ValorPis, 2),
                ValorIr = decimal.Round(NFSETransmitir.Servico.ValorIr, 2),
                ValorCsll = decimal.Round(NFSETransmitir.Servico.ValorCsll, 2),
                ValorIss = NFSETransmitir.Servico.ExigibilidadeIss == ExigibilidadeIss.Isenta ? Decimal.Zero : decimal.Round(NFSETransmitir.Servico.ValorIss, 2),
                BaseCalculo = NFSETransmitir.Servico.ExigibilidadeIss == ExigibilidadeIss.Isenta ? Decimal.Zero : decimal.Round(NFSETransmitir.Servico.BaseCalculo, 2),
                BaseCalculoSpecified = NFSETransmitir.Servico.ExigibilidadeIss == ExigibilidadeIss.Isenta ? true : false,
                Aliquota = NFSETransmitir.Servico.ExigibilidadeIss == ExigibilidadeIss.Isenta ? Decimal.Zero : NFSETransmitir.Servico.Aliquota,
                IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                ValorLiquidoNfse = decimal.Round(NFSETransmitir.Servico.ValorLiquidoNfse, 2)
            };
            return servico;
        }

        /// <summary>
        /// Puts a dot after the first two characters when the code has none and is longer than two
        /// characters, so "0107" becomes "01.07". "1.05" and "17" are returned unchanged.
        /// </summary>
        string GetItemListaServico()
        {
            if (!NFSETransmitir.Servico.ItemListaServico.Contains("."))
            {
                if (NFSETransmitir.Servico.ItemListaServico.Length > 2)
                    return NFSETransmitir.Servico.ItemListaServico.Insert(2, ".");
            }

            return NFSETransmitir.Servico.ItemListaServico;
        }

        /// <summary>
        /// Collects error messages keyed by Codigo, in the form "message, new line, Correção: fix".
        /// A repeated code makes Add throw, and GetNFSERetorno's catch then takes over. A lot-query
        /// result or a cancellation result stores the raw reply in Xml and returns an empty
        /// dictionary.
        /// </summary>
        Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            Dictionary<string, string> retorno = new Dictionary<string, string>();
            object itens = GetItens(webMethodReturn.ToString());

            if (itens is ListaMensagemRetorno)
            {
                foreach (tcMensagemRetorno msg in (itens as ListaMensagemRetorno).MensagemRetorno.ToList())
                    retorno.Add(msg.Codigo, string.Format("{0}{2}Correção: {1}", msg.Mensagem, msg.Correcao, Environment.NewLine));
            }
            else
            {
                if (itens is ConsultarLoteRpsRespostaListaNfse || itens is tcCancelamentoNfse)
                    Xml = webMethodReturn.ToString();
            }

            return retorno;
        }

        /// <summary>
        /// Picks the reply type by searching the raw text for a response root name. Any text that
        /// matches neither name is parsed as a cancel response.
        /// </summary>
        object GetItens(string xmlWebMethodReturn)
        {
            if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta"))
                return XmlUtils.Deserializar<ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item;
            else if (xmlWebMethodReturn.Contains("EnviarLoteRpsResposta"))
                return XmlUtils.Deserializar<EnviarLoteRpsResposta>(xmlWebMethodReturn).Items.FirstOrDefault();
            else
                return XmlUtils.Deserializar<CancelarNfseResposta>(xmlWebMethodReturn).Item;
        }

        /// <summary>
        /// Returns dynamic because the homologation and production input types are separate classes
        /// with no shared type here. Both carry the same header and lot-query XML.
        /// </summary>
        dynamic RetornarParametroConsultaLote(string protocolo, dynamic dados = null)
        {
            if (Ambiente == Ambiente.Homologacao)
            {
                var ObjNFSeHomologacao = new Mivorio.PequenasEmpresas.DocumentosEletronicos.WsNotaNatalenseHomologacao.input()
                {
                    nfseCabecMsg = GetnfseCabecMsg(),
                    nfseDadosMsg = GetXmlConsultarSituacaoLoteRpsEnvio(protocolo,dados)
                };
                return ObjNFSeHomologacao;
            }
            else
            {
                var objNFSeProducao = new Mivorio.PequenasEmpresas.DocumentosEletronicos.WsNotaNatalenseProducao.input()
                {
                    nfseCabecMsg = GetnfseCabecMsg(),
                    nfseDadosMsg = GetXmlConsultarSituacaoLoteRpsEnvio(protocolo, dados)
                };
                return objNFSeProducao;
            }            
        }

        /// <summary>
        /// The base class uses these names when it calls the web service.
        /// </summary>
        protected override void InitializeParameters()
        {
            /*
             *  Assinatura da classe
             *  para webservice do tipo ABRASF1
             */
            ServiceName = "NfseWSServiceV1";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
        }

        protected override string GetWsdl()
        {
            return Ambiente == Ambiente.Producao ?
                "https://wsnfsev1.natal.rn.gov.br:8444/axis2/services/NfseWSServiceV1?wsdl" :
                "https://wsnfsev1homologacao.natal.rn.gov.br:8443/axis2/services/NfseWSServiceV1?wsdl";
        }

        /// <summary>
        /// Unwraps outputXML from the output type that matches Ambiente before the protocol is
        /// read.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            webMethodReturn = Ambiente == Ambiente.Homologacao ?
                ((WsNotaNatalenseHomologacao.output)webMethodReturn).outputXML : ((WsNotaNatalenseProducao.output)webMethodReturn).outputXML;

            string protocolo = GetProtocolo(webMethodReturn);
            if (!string.IsNullOrWhiteSpace(protocolo) && !NotaAgrupada) //Verifica consulta de protocolo para Natal e Cidades do RN
            {
                string result;

                // Waits 600 ms, then queries the lot again, and repeats while the reply contains
                // the text "E180". The loop has no attempt limit. The last reply is returned in
                // place of the transmit reply.
                do
                {
                    System.Threading.Thread.Sleep(600);

                    result = GetWebService().ExecuteMethod<object>("ConsultarLoteRps", RetornarParametroConsultaLote(protocolo)).outputXML;
                } while (result.Contains("E180"));

                return result;
            }

            return webMethodReturn;
        }

        /// <summary>
        /// Sets CurrentOperation first, because both the message builders and GetNFSERetorno branch
        /// on it. Any exception from the cancel call is caught and discarded, and the returned
        /// result comes only from the lot query that follows.
        /// </summary>
        public override NFSERetorno Cancelar(Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.NFSECancelar dados)
        {
            CurrentOperation = Operation.Cancelar;

            try
            {
                GetWebService().ExecuteMethod<object>(CancelarWebServiceMethodName, GetWebMethodParamsCancelar(dados));
            }
            catch (Exception)
            {
            }        

            // Passing dados makes the query use the prestador and protocol from the cancel request
            // rather than NFSETransmitir.
            return GetNFSERetorno(GetWebService().ExecuteMethod<object>("ConsultarLoteRps", RetornarParametroConsultaLote(dados.Protocolo, dados)));
        }

        /// <summary>
        /// Each call to GetXmlEnviarLoteRpsEnvio rebuilds and re-signs the lot and overwrites Xml.
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            if (Ambiente == Ambiente.Homologacao)
            {
                var ObjNFSeHomologacao = new Mivorio.PequenasEmpresas.DocumentosEletronicos.WsNotaNatalenseHomologacao.input()
                {
                    nfseCabecMsg = GetnfseCabecMsg(),
                    nfseDadosMsg = GetXmlEnviarLoteRpsEnvio()
                };
                return new object[] { ObjNFSeHomologacao };
            }
            else
            {
                var objNFSeProducao = new Mivorio.PequenasEmpresas.DocumentosEletronicos.WsNotaNatalenseProducao.input()
                {
                    nfseCabecMsg = GetnfseCabecMsg(),
                    nfseDadosMsg = GetXmlEnviarLoteRpsEnvio()
                };
                return new object[] { objNFSeProducao };
            }          
        }

        protected override object[] GetWebMethodParamsCancelar(Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.NFSECancelar dados)
        {
            if (Ambiente == Ambiente.Homologacao)
            {
                var ObjNFSeHomologacao = new Mivorio.PequenasEmpresas.DocumentosEletronicos.WsNotaNatalenseHomologacao.input()
                {
                    nfseCabecMsg = GetnfseCabecMsg(),
                    nfseDadosMsg = GetXmlCancelarNfseEnvio(dados)
                };
                return new object[] { ObjNFSeHomologacao };
            }
            else
            {
                var objNFSeProducao = new Mivorio.PequenasEmpresas.DocumentosEletronicos.WsNotaNatalenseProducao.input()
                {
                    nfseCabecMsg = GetnfseCabecMsg(),
                    nfseDadosMsg = GetXmlCancelarNfseEnvio(dados)
                };
                return new object[] { objNFSeProducao };
            }            
        }

        /// <summary>
        /// For a query on its own, NFSETransmitir may be null. A stub holding only the Prestador is
        /// created so that the query XML and the Protocolo read in GetNFSERetorno have something to
        /// read.
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.NFSEConsultar dados)
        {
            if (NFSETransmitir == null)
            {
                NFSETransmitir = new Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.NFSETransmitir();
                NFSETransmitir.Prestador = dados.Prestador;
            }

            return new object[] { RetornarParametroConsultaLote(dados.Protocolo) };
        }

        /// <summary>
        /// Handles both the output object returned by a service call and the string returned by
        /// GetReturnTrasmitir. For a cancel whose reply has no &lt;NfseCancelamento element, it
        /// returns a fixed "pending" message rather than parsing the reply. If anything throws, it
        /// returns a result that holds only the raw reply.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(dynamic webMethodReturn)
        {
            Dictionary<string, string> mensagens;

            try
            {
               mensagens = new Dictionary<string, string>();

                // Reading outputXML on a string reply throws inside this try, and the catch below
                // then returns only the raw text.
                if (CurrentOperation == Operation.Cancelar && !webMethodReturn.outputXML.Contains("<NfseCancelamento"))
                {

                    mensagens.Add("Cancelamento Enviado", "Aguardando Processamento, Consulte o Lote em alguns minutos");
                }
                else
                {
                    mensagens = GetMensagensRetorno(webMethodReturn is string ? webMethodReturn : webMethodReturn.outputXML);
                }

                return new NFSERetorno()
                {
                    Mensagens = mensagens,
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = this.Xml,
                    XmlConsulta = webMethodReturn.ToString()
                };
            }
            catch
            {
                return new NFSERetorno()
                {
                    Xml = webMethodReturn.ToString()
                };
            }
        }

        /// <summary>
        /// A new service object is made on each call, carrying the CurrentOperation, Ambiente and
        /// certificate values from the moment of the call.
        /// </summary>
        protected override IWebService GetWebService()
        {
            return new NatalWsService(CurrentOperation,Ambiente,Certificado);
        }
    }
}
