/*
 * Builds, signs and reads the XML messages of an NFS-e web service, with overrides of
 * NotaEletronicaServico supplying the WSDL address, the web method names and the parameter arrays.
 * Each call sends two strings: a header XML with version 1.00, then a body XML for issuing,
 * cancelling or querying a lot. The issuing body is assembled from the NFSETransmitir data through
 * the chain of Get helpers, and both the RPS and the lot are signed with the certificate before
 * serialization. Replies are parsed by testing which response name their text contains. Error
 * lists become a code-to-message dictionary, and a protocol found in an issuing reply is stored
 * back on NFSETransmitir.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaLegal
{
    using global::System;
    using global::System.Collections.Generic;
    using global::System.Data;
    using global::System.Diagnostics;
    using global::System.Linq;
    using global::System.Security.Cryptography.X509Certificates;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaLegal.Resources.Class;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
    using Utils;
    using NF = global::Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
    using Sis = global::Mivorio.PequenasEmpresas.Utilitarios.Sistema;
    using Properties;

    class NotaNotaLegal : NotaEletronicaServico
    {

        #region PUBLIC

        public NotaNotaLegal(X509Certificate2 certificado, NF.Ambiente ambiente)
            : base(certificado, ambiente) { }

        #endregion PUBLIC

        #region CABEÇALHO
       
        private string GetnfseCabecMsg()
        {
            // The same header string is the first parameter of the issue, cancel and query calls.
            return GetXml(new cabecalho { versao = "1.00", versaoDados = "1.00" }, GetSchemas());
        }

                
        #endregion CABEÇALHO

        #region TRANSMITIR

        private string GetXmlGerarNfseEnvio()
        {
            // Builds a lot that holds exactly one RPS, so QuantidadeRps is fixed at 1 and ListaRps
            // always has a single element at index 0.
            var envio = new GerarNfseEnvio
            {
                LoteRps = new tcLoteRps3
                {
                    Id = "lote",
                    versao = "1.00",
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Numero,
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps()
                }
            };
            SetSpecifiedProperty(envio);
            // The RPS is signed before the lot, so the lot signature is computed over content that
            // already carries the RPS signature. Signing in the other order would change the lot
            // after it was signed. The reference is the InfRps Id built in GetListaRps.
            envio.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(envio.LoteRps.ListaRps[0], envio.LoteRps.ListaRps[0].InfRps.Id, Certificado);
            envio.Signature = XmlUtils.GetSignature<SignatureType>(envio, envio.LoteRps.Id, Certificado);
            // The serialized body is also kept in the inherited Xml property as well as being
            // returned.
            Xml = GetXml(envio, GetSchemas());
            return Xml;
        }

        private string[] GetSchemas()
        {
            // Schemas used to serialize the header, the issuing body and the cancellation body;
            // the query body is serialized with an empty schema array instead.
            return new string[] { Properties.Resources.BhIss_nfse, Properties.Resources.BhIss_xmldsig_core_schema20020212};
        }

        #endregion TRANSMITIR

        #region CANCELAR

        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            // The cancellation request is signed over its InfPedidoCancelamento, which the
            // signature references by the Id "cancel".
            var envio = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        Id = "cancel",
                        CodigoCancelamento = 2.ToString(),
                        IdentificacaoNfse = GetIdentificacaoNfse(dados)
                    }
                }
            };
            envio.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(envio.Pedido, envio.Pedido.InfPedidoCancelamento.Id, Certificado);
            return GetXml(envio, GetSchemas());
        }

        #endregion CANCELAR

        #region CONSULTAR

        /// <summary>
        /// Only a GerarNfseResposta reply carries a protocol that is read here. For any other
        /// reply, the protocol already on NFSETransmitir is returned, such as the one copied in by
        /// GetWebMethodParamsConsultar. If NFSETransmitir is null, the result is null.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            if (webMethodReturn != null)
                if (webMethodReturn.ToString().Contains("GerarNfseResposta"))
                    NFSETransmitir.Protocolo = XmlUtils.Deserializar<GerarNfseResposta>(webMethodReturn.ToString()).Protocolo;
            return NFSETransmitir?.Protocolo;
        }

        /// <summary>
        /// Reads the prestador from NFSETransmitir, so GetWebMethodParamsConsultar has to fill
        /// NFSETransmitir.Prestador before calling this.
        /// </summary>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            return GetXml(new ConsultarLoteRpsEnvio
            {
                Prestador = GetTcIdentificacaoPrestador(),
                Protocolo = protocolo
            }, new string[0]);
        }

        #endregion CONSULTAR

        #region OBJECT MODEL

        private tcIdentificacaoNfse GetIdentificacaoNfse(NFSECancelar dados)
        {
            return new tcIdentificacaoNfse
            {
                Cnpj = dados.Prestador.CPFCNPJ,
                InscricaoMunicipal = dados.Prestador.IM,
                Numero = dados.Numero,
                CodigoMunicipio = dados.Prestador.CodigoMunicipio
            };
        }

        private tcIdentificacaoPrestador GetTcIdentificacaoPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        /// <summary>
        /// Returns null when there is no intermediary, so the element is left out of the RPS. A
        /// document number longer than 11 characters is tagged as Cnpj and any shorter one as Cpf.
        /// For example, 14 digits give Cnpj and 11 digits give Cpf. A null CNPJ throws on Length.
        /// </summary>
        private tcDadosIntermediario  GetTcDadosIntermediario()
        {
            if (NFSETransmitir.IntermediarioServico == null)
                return null;
            return new tcDadosIntermediario 
            {
                RazaoSocial = NFSETransmitir.IntermediarioServico.RazaoSocial,
                 CpfCnpj = new tcCpfCnpj 
                 { 
                     Item = NFSETransmitir.IntermediarioServico.CNPJ, 
                     ItemElementName = NFSETransmitir.IntermediarioServico.CNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                 },
                 InscricaoMunicipal = NFSETransmitir.IntermediarioServico.InscricaoMunicipal
            };
        }

        private tcRps[] GetListaRps()
        {
            // Id is "rps" followed by Numero and Serie, for example Numero 15 and Serie "A" give
            // "rps15A". The RPS signature in GetXmlGerarNfseEnvio references this Id. The enum
            // fields are cast to sbyte to hold their numeric codes.
            return new tcRps[] {new tcRps
            {
                InfRps = new tcInfRps
                {
                    Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                    IdentificacaoRps = GetIdentificacaoRps(),
                    DataEmissao = GetDataEmissao(),
                    NaturezaOperacao = (sbyte)NFSETransmitir.NaturezaOperacao,
                    OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                    IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
                    RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                    Status = (sbyte)NFSETransmitir.Status,
                    Servico = GetServico(),
                    Prestador = GetPrestador(),
                    Tomador = GetTomador(),
                    IntermediarioServico = GetTcDadosIntermediario()
                }
            }};
        }

        private DateTime GetDataEmissao()
        {
            // Rebuilds DataCompetencia from its parts down to the second, which drops any fraction
            // of a second. For example, 10:15:30.750 becomes 10:15:30, with an unspecified
            // DateTimeKind.
            return new DateTime
              (NFSETransmitir.DataCompetencia.Year,
               NFSETransmitir.DataCompetencia.Month,
               NFSETransmitir.DataCompetencia.Day,
               NFSETransmitir.DataCompetencia.Hour,
               NFSETransmitir.DataCompetencia.Minute,
               NFSETransmitir.DataCompetencia.Second);
        }

        private tcIdentificacaoRps GetIdentificacaoRps()
        {
            // Every RPS is sent with Tipo 1, whatever the data in NFSETransmitir.
            return new tcIdentificacaoRps
            {
                Numero = NFSETransmitir.Numero,
                Serie = NFSETransmitir.Serie,
                Tipo = 1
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
            return new tcContato
            {
                Telefone = NFSETransmitir.Tomador.Telefone,
                Email = NFSETransmitir.Tomador.Email
            };
        }

        private tcEndereco GetEndereco()
        {
            return new tcEndereco
            {
                Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                Numero = NFSETransmitir.Tomador.Endereco.Numero,
                Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
                CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                Uf = NFSETransmitir.Tomador.Endereco.UF
            };
        }

        private tcIdentificacaoTomador GetIdentificacaoTomador()
        {
            return new tcIdentificacaoTomador
            {
                CpfCnpj = GetCpfCnpj(),
                InscricaoMunicipal = NFSETransmitir.Tomador.IM
            };
        }

        private tcCpfCnpj GetCpfCnpj()
        {
            // Uses the same length rule as the intermediary: more than 11 characters means Cnpj,
            // otherwise Cpf. A null CPFCNPJ throws.
            return new tcCpfCnpj
            {
                Item = NFSETransmitir.Tomador.CPFCNPJ,
                ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ?
                ItemChoiceType.Cnpj : ItemChoiceType.Cpf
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
                CodigoMunicipio = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Discriminacao = NFSETransmitir.Servico.Discriminacao.RemoveAccents(),
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                Valores = GetValores()
            };
        }

        private tcValores GetValores()
        {
            return new tcValores
            {
                BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                ValorServicos = NFSETransmitir.Servico.ValorServico,
                ValorPis = NFSETransmitir.Servico.ValorPis,
                ValorCofins = NFSETransmitir.Servico.ValorCofins,
                ValorCsll = NFSETransmitir.Servico.ValorCsll,
                ValorInss = NFSETransmitir.Servico.ValorInss,
                ValorIr = NFSETransmitir.Servico.ValorIr,
                ValorDeducoes = NFSETransmitir.Servico.ValorDeducoes,
                ValorIss = NFSETransmitir.Servico.ValorIss,
                Aliquota = NFSETransmitir.Servico.Aliquota,
                ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse,
                DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado,
            };
        }


        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            // Maps each return code to its text. Dictionary.Add throws on a repeated code, and
            // GetNFSERetorno then falls back to a result that holds only the XML.
            var lista = new Dictionary<string, string>();
            var itens = GetItens(webMethodReturn.ToString());

            if (itens is ListaMensagemRetorno)
            {
                // The error text is the message, a line break, then the correction. For example,
                // Mensagem "CNPJ inválido" and Correcao "Verifique" give "CNPJ inválido", a new
                // line and "Correção: Verifique".
                foreach (var item in ((ListaMensagemRetorno)itens).MensagemRetorno.ToList())
                    lista.Add(item.Codigo, string.Format("{0}{2}Correção: {1}", item.Mensagem, item.Correcao, Environment.NewLine));
            }
            else if (itens is ListaMensagemRetornoLote)
            {
                foreach (var item in ((ListaMensagemRetornoLote)itens).MensagemRetorno.ToList())
                    lista.Add(item.Codigo, item.Mensagem);
            }
            else if (itens is ConsultarLoteRpsRespostaListaNfse | itens is RetCancelamento)
                Xml = webMethodReturn.ToString();
            return lista;
        }

        private object GetItens(string xmlWebMethodReturn)
        {
            // The reply type is chosen by substring, with ConsultarLoteRpsResposta tested first.
            // Any text that names neither expected type is deserialized as CancelarNfseResposta.
            if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta"))
                return XmlUtils.Deserializar<ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item;
            else if (xmlWebMethodReturn.Contains("GerarNfseResposta"))
                return XmlUtils.Deserializar<GerarNfseResposta>(xmlWebMethodReturn).Item;
            else
                return XmlUtils.Deserializar<CancelarNfseResposta>(xmlWebMethodReturn).Item;
        }

        #endregion OBJECT MODEL

        #region INICIALIZAR

        protected override void InitializeParameters()
        {
            // Service and web method names used for the three operations: issue, cancel and query.
            ServiceName = "NfseWSService";
            TrasmitirWebServiceMethodName = "GerarNfse";
            CancelarWebServiceMethodName = "CancelarNfse";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
        }

        #endregion INICIALIZAR

        #region INTERFACE

        protected override string GetWsdl()
        {
            // Only NF.Ambiente.Producao selects the production endpoint; any other value selects
            // the homologation endpoint.
            return Ambiente == NF.Ambiente.Producao 
                ? "https://nfe.portoalegre.rs.gov.br/bhiss-ws/nfse?wsdl"
                : "https://nfse-hom.procempa.com.br/bhiss-ws/nfse?wsdl";
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // Parameter order is the header first, then the body, for every operation.
            return new object[] { GetnfseCabecMsg(), GetXmlGerarNfseEnvio() };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetnfseCabecMsg(), GetXmlCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // A query can run without a prior issue, so an empty NFSETransmitir is created. The
            // protocol and prestador are then copied in before building the body, which reads
            // them. They overwrite any values already held.
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();
            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            return new object[] { GetnfseCabecMsg(), GetConsultarLoteRpsEnvio(dados.Protocolo) };
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // The initializer runs in source order, so the messages are read before the
                // protocol.
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = GetProtocolo(webMethodReturn),
                    Xml = webMethodReturn.ToString()
                };
            }
            catch
            {
                // If parsing throws for any reason, the result carries only the raw reply, and
                // Mensagens and Protocolo keep their defaults.
                return new NFSERetorno
                {
                     Xml = webMethodReturn.ToString()
                };
            }
        }

        #endregion INTERFACE
    }
}
