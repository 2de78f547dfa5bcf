/*
 * Builds, signs and interprets the XML for service invoices sent to the Osasco municipal web
 * service. Sending creates a lot that holds one RPS, signs the RPS and then the lot, and
 * serializes the result against the bundled schemas. The returned protocol is then used to poll
 * ConsultarLoteRps until the lot is processed. Cancellation and query requests are built from
 * their own input objects. Responses become a dictionary of messages keyed by code. NFSETransmitir
 * carries the invoice data and protocol across these steps, and the Xml property keeps the raw XML
 * of successful query or cancellation responses.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseOsasco.Resources.Class;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseOsasco
{
    internal sealed class NotaOsasco : NotaEletronicaServico
    {
        #region Públicos

        public NotaOsasco(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        { }

        #endregion Públicos

        #region Métodos

        /// <summary>
        /// Polls the lot status with a wait argument of 0 on the first query and 12000 on each
        /// later one. It stops once Situacao reaches 3 or after five queries. If the status stays
        /// below 3, the last response is still returned, so callers must check Situacao themselves.
        /// </summary>
        ConsultarLoteRpsResposta AguardarProcessamentoLote(String protocolo)
        {
            Int32 tentativas = 0;
            ConsultarLoteRpsResposta consultarLoteRpsResposta = null;

            do
            {
                consultarLoteRpsResposta = ThreadUtils.WaitAndExecute(() => XmlUtils.Deserializar<ConsultarLoteRpsResposta>(GetWebService().ExecuteMethod<String>("ConsultarLoteRps", GetXmlConsultarSituacaoLoteRpsEnvio(protocolo))), tentativas == 0 ? 0 : 12000);
                tentativas++;
            }
            while (consultarLoteRpsResposta.Situacao < 3 && tentativas < 5);

            return consultarLoteRpsResposta;
        }

        /// <summary>
        /// The lot number is Serie followed by Numero. A CPF/CNPJ longer than 11 characters is
        /// tagged as Cnpj and anything else as Cpf, so a 14-character value is a Cnpj and an
        /// 11-character one a Cpf.
        /// </summary>
        String GetXmlEnviarLoteRpsEnvio()
        {
            var enviarLoteRps = new EnviarLoteRpsEnvio()
            {
                LoteRps = new tcLoteRps()
                {
                    Id = "lote",
                    versao = "1.00",
                    QuantidadeRps = 1,
                    NumeroLote = (NFSETransmitir.Serie + NFSETransmitir.Numero),
                    CpfCnpj = new tcCpfCnpj() { Item = NFSETransmitir.Prestador.CPFCNPJ, ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf },
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps()
                }
            };
            // Runs before signing because each signature covers the object as it stands, so
            // changing properties afterwards would make the signatures invalid.
            SetSpecifiedProperty(enviarLoteRps);
            // Signs the single RPS against its Rps.Id before signing the lot against "lote", so
            // the outer signature also covers the inner one; reversing the order would leave the
            // lot signature stale.
            enviarLoteRps.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRps.LoteRps.ListaRps[0], enviarLoteRps.LoteRps.ListaRps[0].InfDeclaracaoPrestacaoServico.Rps.Id, Certificado); 
            enviarLoteRps.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRps, enviarLoteRps.LoteRps.Id, Certificado);
            // Serializes using the Osasco NFS-e schema and the XML-DSig core schema held in
            // resources.
            return GetXml(enviarLoteRps, Properties.Resources.Osasco_nfse, Properties.Resources.Osasco_xmldsig_core_schema20020212);
        }

        /// <summary>
        /// Returns exactly one declaration, which matches QuantidadeRps = 1 in the lot. The RPS Id
        /// concatenates Numero then Serie, the reverse of the lot number order. DataEmissao is
        /// rebuilt from its components to drop fractional seconds, and the new value has Kind
        /// Unspecified. Enum values are cast to SByte for the schema fields.
        /// </summary>
        tcDeclaracaoPrestacaoServico[] GetListaRps()
        {
            return new tcDeclaracaoPrestacaoServico[]
            {
                new tcDeclaracaoPrestacaoServico()
                {
                    InfDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico()
                    {
                        Rps = new tcInfRps()
                        {
                            Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                            IdentificacaoRps = new tcIdentificacaoRps()
                             {
                                 Numero = NFSETransmitir.Numero,
                                 Serie = NFSETransmitir.Serie,
                                 Tipo = 1
                             },
                            Status = (SByte)NFSETransmitir.Status,
                            DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second)
                        },
                           OptanteSimplesNacional = (SByte)NFSETransmitir.OptanteSimplesNacional,
                           IncentivoFiscal = (SByte)NFSETransmitir.IncentivadorCultural,
                           RegimeEspecialTributacao = (SByte)NFSETransmitir.RegimeEspecialTributacao,
                           Servico = GetServico(),
                           Prestador = GetPrestador(),
                           Tomador = GetTomador()
                    },
                }
            };
        }

        /// <summary>
        /// Fills the service taker from NFSETransmitir.Tomador. The taker's municipal registration
        /// comes from GetInscricaoMunicipalTomador, and the CEP is converted to text with ToString.
        /// </summary>
        tcDadosTomador GetTomador()
        {
            return new tcDadosTomador()
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = new tcIdentificacaoTomador()
                {
                    CpfCnpj = new tcCpfCnpj() { Item = NFSETransmitir.Tomador.CPFCNPJ, ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf },
                    InscricaoMunicipal = GetInscricaoMunicipalTomador()
                },
                Endereco = new tcEndereco()
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    Cep = NFSETransmitir.Tomador.Endereco.CEP.ToString(),
                    CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = NFSETransmitir.Tomador.Endereco.UF
                },
                Contato = new tcContato()
                {
                    Telefone = NFSETransmitir.Tomador.Telefone,
                    Email = NFSETransmitir.Tomador.Email
                }
            };
        }

        /// <summary>
        /// Returns the taker's municipal registration only when the taker's municipality code
        /// equals the provider's, and null otherwise.
        /// </summary>
        String GetInscricaoMunicipalTomador()
        {
            return (NFSETransmitir.Tomador.Endereco.CodigoMunicipio == NFSETransmitir.Prestador.CodigoMunicipio ? NFSETransmitir.Tomador.IM : null);
        }
        tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador()
            {
                CpfCnpj = new tcCpfCnpj() { Item = NFSETransmitir.Prestador.CPFCNPJ, ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf },
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        /// <summary>
        /// Rounds the monetary values to two decimals with Decimal.Round's default banker's
        /// rounding, so 10.125 becomes 10.12 and 10.135 becomes 10.14. Aliquota is passed through
        /// unrounded.
        /// </summary>
        tcDadosServico GetServico()
        {
            return new tcDadosServico()
            {
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                Valores = new tcValoresDeclaracaoServico()
                {
                    ValorServicos = Decimal.Round(NFSETransmitir.Servico.ValorServico,2),
                    ValorDeducoes = Decimal.Round(NFSETransmitir.Servico.ValorDeducoes,2),
                    ValorPis = Decimal.Round(NFSETransmitir.Servico.ValorPis,2),
                    ValorIr = Decimal.Round(NFSETransmitir.Servico.ValorIr,2),
                    ValorCsll = Decimal.Round(NFSETransmitir.Servico.ValorCsll,2),
                    ValorIss = Decimal.Round(NFSETransmitir.Servico.ValorIss,2),
                    Aliquota = NFSETransmitir.Servico.Aliquota
                },
                IssRetido = (SByte)NFSETransmitir.Servico.IssRetido,
                ExigibilidadeISS = (SByte)NFSETransmitir.Servico.ExigibilidadeIss,
                NumeroProcesso = NFSETransmitir.Servico.NumeroProcesso
            };
        }

        /// <summary>
        /// Builds a cancellation request for the NFS-e number and provider in dados. Only Pedido is
        /// signed, using the reference Id "cancel". Unlike the send request, it is serialized
        /// without schema resources.
        /// </summary>
        String GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelarNfse = new CancelarNfseEnvio()
            {
                Pedido = new tcPedidoCancelamento()
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento()
                    {
                        Id = "cancel",
                        CodigoCancelamento = (SByte)dados.TipoCancelamento,
                        IdentificacaoNfse = new tcIdentificacaoNfse()
                        {
                            CpfCnpj = new tcCpfCnpj() { Item = dados.Prestador.CPFCNPJ, ItemElementName = dados.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf },
                            InscricaoMunicipal = dados.Prestador.IM,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                            Numero = dados.Numero
                        }
                    }
                }
            };
            cancelarNfse.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(cancelarNfse.Pedido, cancelarNfse.Pedido.InfPedidoCancelamento.Id, Certificado);
            return GetXml(cancelarNfse);
        }

        /// <summary>
        /// Looks up the Protocolo entry among the response's choice element names and returns the
        /// matching item, or an empty string when it is absent. If webMethodReturn is null, the
        /// protocol already stored in NFSETransmitir is returned. Any failure is rethrown with the
        /// raw response text as the message, so the service's own error text reaches the caller.
        /// </summary>
        String GetProtocolo(Object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null)
                {
                    var respostaEnvioLoteRps = XmlUtils.Deserializar<EnviarLoteRpsResposta>(webMethodReturn.ToString());
                    var indice = Array.IndexOf(respostaEnvioLoteRps.ItemsElementName, ItemsChoiceType3.Protocolo);
                    NFSETransmitir.Protocolo = indice != -1 ? respostaEnvioLoteRps.Items[indice].ToString() : String.Empty;
                }
                return NFSETransmitir.Protocolo;
            }
            catch
            {
                throw new Exception(webMethodReturn.ToString());
            }
        }

        /// <summary>
        /// Builds the same request as GetConsultarLoteRpsEnvio and serves as the polling request
        /// inside AguardarProcessamentoLote.
        /// </summary>
        String GetXmlConsultarSituacaoLoteRpsEnvio(String protocolo)
        {
            return GetXml(new ConsultarLoteRpsEnvio { Protocolo = protocolo, Prestador = new tcIdentificacaoPrestador() { CpfCnpj = new tcCpfCnpj() { Item = NFSETransmitir.Prestador.CPFCNPJ, ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf }, InscricaoMunicipal = NFSETransmitir.Prestador.IM } });
        }

        String GetConsultarLoteRpsEnvio(String protocolo)
        {
            return GetXml(new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador() { CpfCnpj = new tcCpfCnpj() { Item = NFSETransmitir.Prestador.CPFCNPJ, ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf }, InscricaoMunicipal = NFSETransmitir.Prestador.IM },
                Protocolo = protocolo,
            });
        }

        /// <summary>
        /// Groups messages by Codigo, each formatted as the message, a newline, then "Correção: "
        /// and the correction. A repeated code appends to the earlier text with a newline, so two
        /// E1 entries give "A\nCorreção: a\nB\nCorreção: b". For an NFS-e list or a cancellation
        /// item, the raw XML is stored in Xml and the dictionary stays empty.
        /// </summary>
        Dictionary<String, String> GetMensagensRetorno(Object webMethodReturn)
        {
            var retorno = new Dictionary<String, String>();
            Object item = GetItens(webMethodReturn.ToString());

            if (item is ListaMensagemRetorno)
            {
                foreach (var mensagem in ((ListaMensagemRetorno)item).MensagemRetorno.ToList())
                    retorno[mensagem.Codigo] = (retorno.TryGetValue(mensagem.Codigo, out var anterior) ? anterior + Environment.NewLine : "") + String.Format("{0}{2}Correção: {1}", mensagem.Mensagem, mensagem.Correcao, Environment.NewLine);
            }
            else if (item is ConsultarLoteRpsRespostaListaNfse || item is tcCancelamentoNfse) Xml = webMethodReturn.ToString();
            return retorno;
        }

        /// <summary>
        /// Chooses the response type by substring: any text without "ConsultarLoteRpsResposta" is
        /// deserialized as a cancellation response.
        /// </summary>
        Object GetItens(String xmlWebMethodReturn)
        {
            if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta")) return XmlUtils.Deserializar<ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item;
            return XmlUtils.Deserializar<CancelarNfseResposta>(xmlWebMethodReturn).Item;
        }

        #endregion Métodos

        #region Sobrescritos

        /// <summary>
        /// The production environment gets the service WSDL address, and every other environment
        /// gets a different address.
        /// </summary>
        protected override String GetWsdl()
        {
            return Ambiente == Ambiente.Producao ? "https://www.nfeosasco.com.br/EissnfeWebServices/NotaFiscalEletronica.svc?wsdl" : "https://verificar";
        }

        /// <summary>
        /// Sets the service name and the web method names used for transmitting and cancelling.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "NotaFiscalService";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        /// <summary>
        /// If reading the messages throws, the result carries only the raw response XML, with no
        /// messages or protocol. The protocol is empty when NFSETransmitir is null.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try { return new NFSERetorno { Mensagens = GetMensagensRetorno(webMethodReturn), Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "", Xml = Xml }; }
            catch { return new NFSERetorno { Xml = webMethodReturn.ToString() }; }
        }

             /// <summary>
             /// Transmission does not end with the send reply. It extracts the protocol and returns
             /// the polled lot status, which can take several queries.
             /// </summary>
             protected override Object GetReturnTrasmitir(Object webMethodReturn)
        { 
          String protocolo = GetProtocolo(webMethodReturn);
          return AguardarProcessamentoLote(protocolo);
        }
        /// <summary>
        /// Passes the signed cancellation XML as the single web method argument.
        /// </summary>
        protected override Object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new Object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        /// <summary>
        /// Creates NFSETransmitir when missing and copies the protocol and provider into it.
        /// GetConsultarLoteRpsEnvio reads the provider from there, and GetNFSERetorno reads the
        /// protocol from there.
        /// </summary>
        protected override Object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir == null) NFSETransmitir = new NFSETransmitir();
            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            return new Object[] { GetConsultarLoteRpsEnvio(dados.Protocolo) };
        }

        /// <summary>
        /// Passes the signed lot XML as the single web method argument.
        /// </summary>
        protected override Object[] GetWebMethodParamsTransmitir()
        {
            return new Object[] { GetXmlEnviarLoteRpsEnvio() };
        }

        #endregion Sobrescritos
    }
}
