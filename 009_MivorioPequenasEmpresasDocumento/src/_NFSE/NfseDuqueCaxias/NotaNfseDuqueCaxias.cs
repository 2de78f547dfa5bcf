/*
 * Builds, signs and reads the XML exchanged with the Duque de Caxias NFS-e web service by filling
 * in the hooks of NotaEletronicaServico. To transmit, it builds a lot holding one RPS from
 * NFSETransmitir. It signs the RPS and then the lot, and serializes the result with three schema
 * resources. If the reply carries a protocol, it queries that lot straight away and hands back the
 * query reply. Replies are typed by looking for a root element name in the raw text. Each is then
 * turned into a code-to-message dictionary or kept whole in Xml. NFSETransmitir and Xml are the
 * state shared between these calls.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using System.Xml.Schema;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseDuqueCaxias.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseDuqueCaxias
{
    internal sealed class NotaNfseDuqueCaxias : NotaEletronicaServico
    {
        public NotaNfseDuqueCaxias(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente)
        {

        }

        #region GERAR XML

        /// <summary>
        /// Produces the transmission payload and also stores it in Xml. QuantidadeRps is fixed at 1
        /// to match the single-element array from GetListaRps. The Id "lote" is the reference the
        /// lot signature points at.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var lote = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    Id = "lote",
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Numero,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    ListaRps = GetListaRps()
                }
            };

            // Runs before either signature, so whatever it changes on the object is already in
            // place when the signed content is computed.
            SetSpecifiedProperty(lote);
            
            // The RPS must be signed first. The lot signature references the LoteRps element,
            // which contains this RPS Signature, so signing in the other order would leave the lot
            // signature covering content that changes afterwards.
            lote.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(lote.LoteRps.ListaRps[0], lote.LoteRps.ListaRps[0].InfRps.Id, Certificado);
            lote.Signature = XmlUtils.GetSignature<SignatureType>(lote, lote.LoteRps.Id, Certificado);

            Xml = GetXml(lote, Properties.Resources.DuqueCaxias_nfse, Properties.Resources.DuqueCaxias_Tipos_NFSe, Properties.Resources.DuqueCaxias_xmldsig_core_schema);

            return Xml;
        }


        #endregion

        #region RETORNO DO WEBMETHOD

        /// <summary>
        /// Returns NFSETransmitir.Protocolo. A non-null reply overwrites it with the Protocolo
        /// item, or with an empty string when the reply has none, such as an error list. A null
        /// reply leaves the stored value unchanged. Any failure, such as the reply not
        /// deserializing, is rethrown as an Exception whose message is the raw reply text.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null)
                {

                    var listaRetorno = XmlUtils.Deserializar<EnviarLoteRpsResposta>(webMethodReturn.ToString());

                    // ItemsElementName runs parallel to Items, so the position of the Protocolo
                    // tag gives the index of its value.
                    var index = Array.IndexOf(listaRetorno.ItemsElementName, ItemsChoiceType3.Protocolo);

                    NFSETransmitir.Protocolo = index != -1 ? listaRetorno.Items[index].ToString() : string.Empty;
                }

                return NFSETransmitir.Protocolo;
            }
            catch
            {
                throw new Exception(webMethodReturn.ToString());
            }
        }

        /// <summary>
        /// Shared by the post-transmission follow-up and by the consult operation. The request is
        /// not signed and is serialized without the schema resources.
        /// </summary>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            var consulta = new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                },
                Protocolo = protocolo
            };

            return GetXml(consulta);
        }

        /// <summary>
        /// Chooses the response type by substring search on the raw XML. Anything that is neither a
        /// lot-query nor a lot-send reply is read as a cancellation reply. For a send reply only
        /// the first choice item is returned.
        /// </summary>
        private object GetItens(string xmlWebMethodReturn)
        {
            if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta"))
                return XmlUtils.Deserializar<ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item;
            else if (xmlWebMethodReturn.Contains("EnviarLoteRpsResposta"))
                return XmlUtils.Deserializar<EnviarLoteRpsResposta>(xmlWebMethodReturn).Items[0];

            return XmlUtils.Deserializar<CancelarNfseResposta>(xmlWebMethodReturn).Item;
        }

        #endregion

        #region CANCELAR NFSE

        /// <summary>
        /// The cancellation code is the integer value of TipoCancelamento as text, for example enum
        /// value 1 gives "1". The request Pedido is signed over the element with Id "cancel".
        /// </summary>
        private object GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelar = new CancelarNfseEnvio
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
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                        },
                    }
                }
            };

            cancelar.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(cancelar.Pedido, cancelar.Pedido.InfPedidoCancelamento.Id, Certificado);
            
            return GetXml(cancelar);
        }

        #endregion

        #region GET RPS

        /// <summary>
        /// Id joins the literal prefix, number and series, for example number 15 and series "A"
        /// give "rps15A". The signature in GetXmlEnviarLoteRpsEnvio references this Id. DataEmissao
        /// keeps only the date part. NaturezaOperacao is the enum integer plus one, so 0 is sent as
        /// 1.
        /// </summary>
        private tcRps[] GetListaRps()
        {

            var lista = new[] {
                new tcRps
                {
                    InfRps = new tcInfRps
                    {
                        Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                        IdentificacaoRps = GetIdentificacaoRps(),
                        DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day),
                        NaturezaOperacao = sbyte.Parse((NFSETransmitir.NaturezaOperacao.GetInteger() + 1).ToString()),
                        RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                        OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                        IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
                        Status = (sbyte)NFSETransmitir.Status,
                        Servico = GetServico(),
                        Prestador = GetPrestador(),
                        Tomador = GetTomador(),
                    },
                }
            };

            return lista;
        }

        /// <summary>
        /// Tipo is always sent as 1.
        /// </summary>
        private tcIdentificacaoRps GetIdentificacaoRps()
        {
            return new tcIdentificacaoRps
            {
                Numero = NFSETransmitir.Numero,
                Serie = NFSETransmitir.Serie,
                Tipo = 1,
            };
        }

        /// <summary>
        /// The service municipality code is taken from the provider, not from the service taker's
        /// address.
        /// </summary>
        private tcDadosServico GetServico()
        {
            return new tcDadosServico
            {
                Valores = GetValores(),
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico.GetNumber().SetZerosEsquerda(4),
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio
            };
        }

        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = NFSETransmitir.Prestador.IM,
            };
        }

        private tcDadosTomador GetTomador()
        {
            return new tcDadosTomador
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = GetIdentificacaoTomador(),
                Endereco = GetEndereco(),
                Contato = GetContato(),
            };
        }

        private tcContato GetContato()
        {
            return new tcContato
            {
                Telefone = NFSETransmitir.Tomador.Telefone,
                Email = NFSETransmitir.Tomador.Email,
            };
        }

        /// <summary>
        /// Convert.ToInt32 needs a CEP made only of digits. A null CEP yields 0, and text
        /// containing a hyphen throws FormatException.
        /// </summary>
        private tcEndereco GetEndereco()
        {
            return new tcEndereco
            {
                Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                Numero = NFSETransmitir.Tomador.Endereco.Numero,
                Complemento = NFSETransmitir.Tomador.Endereco.Complemento,
                Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
                CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                Uf = NFSETransmitir.Tomador.Endereco.UF,
            };
        }

        private tcIdentificacaoTomador GetIdentificacaoTomador()
        {
            return new tcIdentificacaoTomador
            {
                InscricaoMunicipal = NFSETransmitir.Tomador.IM,
                CpfCnpj = GetCpfCnpj(NFSETransmitir.Tomador.CPFCNPJ),
            };
        }

        /// <summary>
        /// Decides the element by length alone. A string longer than 11 characters, such as 14
        /// digits, is tagged Cnpj, while 11 or fewer is tagged Cpf.
        /// </summary>
        private tcCpfCnpj GetCpfCnpj(string cpfCnpj)
        {
            var isEmpresa = cpfCnpj.Length > 11;

            return new tcCpfCnpj
            {
                ItemElementName = isEmpresa ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                Item = cpfCnpj
            };
        }

        /// <summary>
        /// IssRetido is cast straight to sbyte, so the enum's underlying values are what the
        /// service receives.
        /// </summary>
        private tcValores GetValores()
        {
            return new tcValores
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
                IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
            };
        }

        #endregion

        #region MENSAGENS

        /// <summary>
        /// A dictionary passes through unchanged; GetReturnTrasmitir returns one when no protocol
        /// came back. Otherwise each returned message becomes an entry keyed by its code, with the
        /// text on one line and the correction on the next. A repeated code makes Dictionary.Add
        /// throw, which GetNFSERetorno catches.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            if (webMethodReturn is Dictionary<string, string>) return (Dictionary<string, string>)webMethodReturn;

            var mensagens = new Dictionary<string, string>();

            var itens = GetItens(webMethodReturn.ToString());

            if (itens is ListaMensagemRetorno) foreach (var item in ((ListaMensagemRetorno)itens).MensagemRetorno.ToList()) mensagens.Add(item.Codigo, string.Format("{0}{2}Correção: {1}", item.Mensagem, item.Correcao, Environment.NewLine));
            else if (itens is ConsultarLoteRpsRespostaListaNfse || itens is tcCancelamentoNfse) Xml = webMethodReturn.ToString();
            else if (itens is tcConfirmacaoCancelamento) Xml = webMethodReturn.ToString();

            // Whenever no message was collected, the raw reply is kept as the result XML.
            if (!mensagens.Any()) Xml = webMethodReturn.ToString();

            return mensagens;
        }

        /// <summary>
        /// If building the result throws for any reason, the fallback carries only the raw reply
        /// text, with no messages or protocol.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = Xml,
                };
            }
            catch
            {
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString(),
                };
            }
        }

        /// <summary>
        /// Runs after RecepcionarLoteRps. GetProtocolo must come first, because it stores the
        /// protocol that GetNFSERetorno later reports. With a protocol, the lot is queried at once
        /// through the same web service and that reply is returned. Without one, the send reply's
        /// messages are returned.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            var protocolo = GetProtocolo(webMethodReturn);

            if (string.IsNullOrEmpty(protocolo)) return GetMensagensRetorno(webMethodReturn);

            return GetWebService().ExecuteMethod<object>("ConsultarLoteRps", GetConsultarLoteRpsEnvio(protocolo));
        }

        #endregion

        #region WEBSERVICE

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        /// <summary>
        /// A consult can run without a prior transmission. Creating NFSETransmitir and filling the
        /// protocol and provider lets GetConsultarLoteRpsEnvio and GetNFSERetorno read them.
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir == null) NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;

            NFSETransmitir.Prestador = dados.Prestador;

            return new object[] { GetConsultarLoteRpsEnvio(dados.Protocolo) };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetXmlEnviarLoteRpsEnvio() };
        }

        /// <summary>
        /// Production uses the spe host, and any other environment uses the nfse host.
        /// </summary>
        protected override string GetWsdl()
        {
            return Ambiente == Ambiente.Producao ? "https://spe.duquedecaxias.rj.gov.br/nfse/WSNacional/nfse.asmx?wsdl" : "https://nfse.duquedecaxias.rj.gov.br/nfse/WSNacional/nfse.asmx?wsdl";
        }

        /// <summary>
        /// These names are the web methods the base class calls. The consult name matches the one
        /// invoked directly in GetReturnTrasmitir.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "NFSE";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }
        #endregion
    }
}
