/*
 * Builds NFS-e requests for a municipal SOAP service, sends them through an INFSeservice proxy,
 * and turns the replies into NFSERetorno results. Transmitir stores its input in the inherited
 * NFSETransmitir field, and the Get* builders then read that field to assemble the GerarNfseEnvio
 * tree, which is serialized against two embedded schemas. Consultar and Cancelar build their
 * payloads from their own arguments instead. Each request is wrapped in a Sinsoft envelope with a
 * fixed header, the caller's credentials and a municipality key. Each reply passes through
 * ConvertObject, which strips namespace prefixes, and then through plain string searches that pull
 * out messages and the protocol.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Sinsoft;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.Utils;
using GerarNfseEnvio = Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.GerarNfseEnvio;
using ConsultarNfseRpsEnvio = Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.ConsultarNfseRpsEnvio;
using CancelarNfseEnvio = Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.CancelarNfseEnvio;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaNfseSinsoft
{
    /// <summary>
    /// Adapter over NotaEletronicaServico for one provider. Its builders share the inherited
    /// NFSETransmitir and Xml fields, so calls on one instance are not independent: each XML
    /// builder overwrites Xml, and the transmit builders need NFSETransmitir to be set first.
    /// </summary>
    internal class NotaNfseSinsoft : NotaEletronicaServico
    {
        /// <summary>
        /// Passes the certificate, environment and configuration to the base class unchanged.
        /// GetWsdl later reads the configuration's EnderecoWsdl.
        /// </summary>
        public NotaNfseSinsoft(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao)
            : base(certificado, ambiente, NFSEConfiguracao)
        {

        }

        /// <summary>
        /// Serializes the RPS built from NFSETransmitir. The result is also stored in the Xml
        /// field, so a later builder call replaces it.
        /// </summary>
        private string GetXmlGerarNfseEnvio()
        {
            var gerarNfseEnvio = new GerarNfseEnvio
            {
                Rps = GetRps()
            };

            SetSpecifiedProperty(gerarNfseEnvio);

            Xml = GetXml(gerarNfseEnvio, GetSchemas());

            // Only this exact declaration text is removed, so the payload sent as nfseDadosMsg
            // usually starts at the root element. A declaration written with other spacing or
            // letter case would stay in.
            Xml = Xml.Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", string.Empty);

            return Xml;
        }

        /// <summary>
        /// A new proxy is created for every request, so a change to the configured WSDL address
        /// takes effect on the next call.
        /// </summary>
        private INFSeservice RetornarWebService()
        {
            var valores = new INFSeservice
            {
                Url = GetWsdl()
            };

            return valores;
        }

        private GerarNfseResposta PostRequestTransmitir(NFSETransmitir dados)
        {
            // GetGerarNfseEnvio reads NFSETransmitir while building the payload. Only the
            // credentials and the municipality key come from dados, which is why Transmitir
            // assigns the field before it calls this method.
            return RetornarWebService().GerarNfse(GetGerarNfseEnvio(dados));
        }

        private Sinsoft.GerarNfseEnvio GetGerarNfseEnvio(NFSETransmitir dados)
        {
            return new Sinsoft.GerarNfseEnvio
            {
                nfseCabecMsg = GetCabecalho(),
                nfseDadosMsg = GetXmlGerarNfseEnvio(),
                Username = dados.Usuario,
                Password = dados.Senha,
                Prefeitura = DictionaryCidades(dados.Prestador.CodigoMunicipio)
            };
        }

        private ConsultarNfseRpsResposta PostRequestConsulta(NFSEConsultar dados)
        {
            return RetornarWebService().ConsultarNfsePorRps(GetConsultarNfseRpsEnvio(dados));
        }

        private Sinsoft.ConsultarNfseRpsEnvio GetConsultarNfseRpsEnvio(NFSEConsultar dados)
        {
            return new Sinsoft.ConsultarNfseRpsEnvio
            {
                nfseCabecMsg = GetCabecalho(),
                nfseDadosMsg = GetXMLConsultarNfseRpsEnvio(dados),
                Username = dados.Usuario,
                Password = dados.Senha,
                Prefeitura = DictionaryCidades(dados.Prestador.CodigoMunicipio)
            };
        }

        private string GetXMLConsultarNfseRpsEnvio(NFSEConsultar dados)
        {
            var consultarNfseRpsEnvio = new ConsultarNfseRpsEnvio
            {
                IdentificacaoRps = GettcIdentificacaoRps(dados),
                Prestador = tcIdentificacaoPrestadorConsulta(dados)
            };

            SetSpecifiedProperty(consultarNfseRpsEnvio);

            Xml = GetXml(consultarNfseRpsEnvio, GetSchemas());

            Xml = Xml.Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", string.Empty);

            return Xml;
        }

        private tcIdentificacaoRps GettcIdentificacaoRps(NFSEConsultar dados)
        {
            return new tcIdentificacaoRps
            {
                Numero = dados.Lote,
                Serie = "1",
                Tipo = 1
            };
        }

        private tcIdentificacaoPrestador tcIdentificacaoPrestadorConsulta(NFSEConsultar dados)
        {
            var identificacaoPrestador = new tcIdentificacaoPrestador
            {
                CpfCnpj = GetCpfCnpj(dados.Prestador.CPFCNPJ),
                InscricaoMunicipal = dados.Prestador.IM
            };

            return identificacaoPrestador;
        }

        /// <summary>
        /// Only two municipality codes are mapped. The table is rebuilt on every call, and the
        /// indexer throws for any other code instead of returning null.
        /// </summary>
        private string DictionaryCidades(int codigoRais)
        {
            var DictionaryCidades = new Dictionary<int, string>
            {
                {4307203, "B_ERVAL"},
                {4312708, "NONOAI"}
            };

            return DictionaryCidades[codigoRais];
        }

        /// <summary>
        /// Returns the same literal header for all three operations. Nothing in it depends on the
        /// request.
        /// </summary>
        private string GetCabecalho()
        {
            var builder = new StringBuilder();
            builder.Append("<nfseCabecMsg xsi:type=\"xsd: string\">?</nfseCabecMsg>");
            return builder.ToString();
        }

        private tcDeclaracaoPrestacaoServico GetRps()
        {
            return new tcDeclaracaoPrestacaoServico
            {
                InfDeclaracaoPrestacaoServico = GetInfDeclaracaoPrestacaoServico()
            };
        }

        /// <summary>
        /// Builds the declaration's Id by plain concatenation of "declaracao", the number and the
        /// series. For example, Numero 15 with Serie "A" gives "declaracao15A".
        /// </summary>
        private tcInfDeclaracaoPrestacaoServico GetInfDeclaracaoPrestacaoServico()
        {
            return new tcInfDeclaracaoPrestacaoServico
            {
                Rps = GetInfRps(),
                Competencia = GetDataEmissao(),
                Servico = GetServico(),
                Prestador = GetTcIdentificacaoPrestador(),
                Tomador = GetTomador(),
                OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                IncentivoFiscal = (sbyte)NFSETransmitir.IncentivadorCultural,
                Id = "declaracao"+NFSETransmitir.Numero+NFSETransmitir.Serie
            };
        }

        private tcInfRps GetInfRps()
        {
            return new tcInfRps
            {
                IdentificacaoRps = GetIdentificacaoRps(),
                DataEmissao = NFSETransmitir.DataEmissao,
                Id = "rps"+NFSETransmitir.Numero+NFSETransmitir.Serie,
                Status = (sbyte)NFSETransmitir.Status
            };
        }

        /// <summary>
        /// Both schema resources are passed to GetXml for the generate, query and cancel payloads.
        /// </summary>
        private string[] GetSchemas()
        {
            return new[] {Properties.Resources.BhIss_nfse, Properties.Resources.BhIss_xmldsig_core_schema20020212};
        }

        /// <summary>
        /// Unlike the generate and query builders, this one does not call SetSpecifiedProperty
        /// before serializing.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelarNfseEnvio = new CancelarNfseEnvio
            {
                Pedido = tcPedidoCancelamento(dados)
            };

            Xml = GetXml(cancelarNfseEnvio, GetSchemas());

            Xml = Xml.Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", string.Empty);

            return Xml.ToString();
        }

        private tcPedidoCancelamento tcPedidoCancelamento(NFSECancelar dados)
        {
            return new tcPedidoCancelamento
            {
                InfPedidoCancelamento = tcInfPedidoCancelamento(dados)
            };
        }

        private tcInfPedidoCancelamento tcInfPedidoCancelamento(NFSECancelar dados)
        {
            return new tcInfPedidoCancelamento
            {
                Id = "pedidoCancelamento_" + dados.Prestador.CPFCNPJ + "-" + dados.Prestador.CodigoMunicipio,
                IdentificacaoNfse = GetIdentificacaoNfse(dados),
                CodigoCancelamento = 2
            };
        }

        private CancelarNfseResposta PostRequestCancel(NFSECancelar dados)
        {
            return RetornarWebService().CancelarNfse(GetCancelarNfseEnvio(dados));
        }

        private Sinsoft.CancelarNfseEnvio GetCancelarNfseEnvio(NFSECancelar dados)
        {
            return new Sinsoft.CancelarNfseEnvio
            {
                nfseCabecMsg = GetCabecalho(),
                nfseDadosMsg = GetXmlCancelarNfseEnvio(dados),
                Username = dados.Usuario,
                Password = dados.Senha,
                Prefeitura = DictionaryCidades(dados.Prestador.CodigoMunicipio)
            };
        }

        /// <summary>
        /// Returns an empty string unless the reply's text contains "InfNfse Id=". When a protocol
        /// is found and a transmission is in progress, it is also written back to
        /// NFSETransmitir.Protocolo.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            var protocolo = string.Empty;

            if (webMethodReturn != null)
            {
                if (webMethodReturn.ToString().Contains("InfNfse Id="))
                {
                    protocolo = GetAttributeXML(webMethodReturn.ToString(), "Id");

                    if (NFSETransmitir != null) NFSETransmitir.Protocolo = protocolo;
                }
            }

            return protocolo;
        }

        /// <summary>
        /// The Attribute argument plays no part in the lookup. The method returns the value of the
        /// first attribute on the first InfNfse element, whatever that attribute's name is.
        /// </summary>
        private string GetAttributeXML(string XMLReturn, string Attribute)
        {
            XMLReturn = XMLReturn.Replace("<?xml version=\"1.0\"                     encoding=\"UTF-8\"?>", string.Empty);

            var xDoc = new XmlDocument();
            // Setting the resolver to null stops LoadXml from resolving external DTDs or entities
            // that the reply refers to.
            xDoc.XmlResolver = null;
            xDoc.LoadXml(XMLReturn);

            var xRoot = xDoc.DocumentElement;

            // If no InfNfse element exists, the indexer yields null and the next line throws a
            // NullReferenceException. GetProtocolo avoids this by checking for the text first.
            var Node = xDoc.GetElementsByTagName("InfNfse")[0];

            var attribute = Node.Attributes[0];

            return attribute.Value;
        }

        /// <summary>
        /// Used only by the base-driven query path. It is serialized with an empty schema list, and
        /// any XML declaration is left in place.
        /// </summary>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            var dados = new ConsultarLoteRpsEnvio
            {
                Prestador = GetTcIdentificacaoPrestador(),
                Protocolo = protocolo
            };

            return GetXml(dados, new string[0]);
        }

        /// <summary>
        /// Picks the element name from the length alone: an 11-digit CPF stays Cpf, while a
        /// 14-digit CNPJ becomes Cnpj. A null argument throws.
        /// </summary>
        private tcCpfCnpj GetCpfCnpj(string cpfCnpj)
        {
            return new tcCpfCnpj
            {
                ItemElementName = cpfCnpj.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                Item = cpfCnpj
            };
        }

        private tcIdentificacaoNfse GetIdentificacaoNfse(NFSECancelar dados)
        {
            return new tcIdentificacaoNfse
            {
                CpfCnpj = GetCpfCnpj(dados.Prestador.CPFCNPJ),
                InscricaoMunicipal = dados.Prestador.IM,
                Numero = dados.Numero,
                CodigoMunicipio = dados.Prestador.CodigoMunicipio
            };
        }

        /// <summary>
        /// Reads the provider from NFSETransmitir, so the field must be set by Transmitir or by
        /// GetWebMethodParamsConsultar before this runs.
        /// </summary>
        private tcIdentificacaoPrestador GetTcIdentificacaoPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        private tcDadosIntermediario GetTcDadosIntermediario()
        {
            // Returns null when no intermediary was supplied, so the caller can leave that
            // optional element out.
            if (NFSETransmitir.IntermediarioServico == null) return null;

            return new tcDadosIntermediario
            {
                IdentificacaoIntermediario = new tcIdentificacaoIntermediario
                {
                    CpfCnpj = GetCpfCnpj(NFSETransmitir.IntermediarioServico.CNPJ),
                    InscricaoMunicipal = NFSETransmitir.IntermediarioServico.InscricaoMunicipal
                },
                RazaoSocial = NFSETransmitir.IntermediarioServico.RazaoSocial
            };
        }

        /// <summary>
        /// Rebuilds the competence date down to whole seconds. Milliseconds are dropped and Kind
        /// becomes Unspecified, so the serializer writes the value without a time-zone offset.
        /// </summary>
        private DateTime GetDataEmissao()
        {
            return new DateTime(NFSETransmitir.DataCompetencia.Year,
                NFSETransmitir.DataCompetencia.Month,
                NFSETransmitir.DataCompetencia.Day,
                NFSETransmitir.DataCompetencia.Hour,
                NFSETransmitir.DataCompetencia.Minute,
                NFSETransmitir.DataCompetencia.Second);
        }

        private tcIdentificacaoRps GetIdentificacaoRps()
        {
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

        private tcEndereco GetEndereco()
        {
            return new tcEndereco
            {
                Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                Numero = NFSETransmitir.Tomador.Endereco.Numero,
                Complemento = NFSETransmitir.Tomador.Endereco.Complemento,
                Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                Uf = NFSETransmitir.Tomador.Endereco.UF,
                CodigoPais = NFSETransmitir.Tomador.Endereco.CodigoPais.ToString(),
                Cep =  NFSETransmitir.Tomador.Endereco.CEP.ToString(),
            };
        }

        private tcIdentificacaoTomador GetIdentificacaoTomador()
        {
            return new tcIdentificacaoTomador
            {
                CpfCnpj = GetCpfCnpj(),
                InscricaoMunicipal = NFSETransmitir.Tomador.IM,
            };
        }

        /// <summary>
        /// Same length rule as GetCpfCnpj(string), but applied to the service taker. A null CPFCNPJ
        /// throws before Item is used.
        /// </summary>
        private tcCpfCnpj GetCpfCnpj()
        {
            return new tcCpfCnpj
            {
                Item = NFSETransmitir.Tomador.CPFCNPJ,
                ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
            };
        }

        private tcDadosServico GetServico()
        {
            return new tcDadosServico
            {
                Valores = GetValoresDeclaracaoServico(),
                IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                Discriminacao = NFSETransmitir.Servico.Discriminacao.RemoveAccents(),
                CodigoMunicipio = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico,
                CodigoPais = NFSETransmitir.Prestador.CodigoPais.ToString(),
                NumeroProcesso = NFSETransmitir.Servico.NumeroProcesso,
                ExigibilidadeISS = (sbyte)NFSETransmitir.Servico.ExigibilidadeIss,
                MunicipioIncidencia = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico
            };
        }

        private tcValoresDeclaracaoServico GetValoresDeclaracaoServico()
        {
            return new tcValoresDeclaracaoServico
            {
                ValorServicos = NFSETransmitir.Servico.ValorServico,
                ValorDeducoes = NFSETransmitir.Servico.ValorDeducoes,
                ValorPis = NFSETransmitir.Servico.ValorPis,
                ValorCofins = NFSETransmitir.Servico.ValorCofins,
                ValorInss = NFSETransmitir.Servico.ValorInss,
                ValorIr = NFSETransmitir.Servico.ValorIr,
                ValorCsll = NFSETransmitir.Servico.ValorCsll,
                OutrasRetencoes = NFSETransmitir.Servico.OutrasRetencoes,
                ValorIss = NFSETransmitir.Servico.ValorIss,
                Aliquota = NFSETransmitir.Servico.Aliquota,
                DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado,
                DescontoCondicionado = NFSETransmitir.Servico.DescontoCondicionado
            };
        }

        private tcValoresNfse GetValores()
        {
            return new tcValoresNfse
            {
                BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                Aliquota = NFSETransmitir.Servico.Aliquota,
                ValorIss = NFSETransmitir.Servico.ValorIss,
                ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse
            };
        }

        /// <summary>
        /// Records the proxy service name and the web method names for generating, cancelling and
        /// querying by RPS.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "INFSeservice";
            TrasmitirWebServiceMethodName = "GerarNfse";
            CancelarWebServiceMethodName = "CancelarNfse";
            ConsultarWebServiceMethodName = "ConsultarNfsePorRps";
        }

        protected override string GetWsdl()
        {
            // The configured EnderecoWsdl wins when it is non-empty. Otherwise a fixed default
            // address is used.
            return !string.IsNullOrEmpty(ConfiguracaoNFSe.EnderecoWsdl) ? ConfiguracaoNFSe.EnderecoWsdl : "http://203.0.113.10:83/soap/INFSe";
        }

        /// <summary>
        /// Groups the reply's messages by Codigo. When two messages share a code, their texts are
        /// joined with a newline into one entry, each text followed by its correction line. When no
        /// messages are found, the full reply is copied into the Xml field and an empty dictionary
        /// is returned.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            // A dictionary that is already built is passed through without any parsing.
            if (webMethodReturn is Dictionary<string, string>)
                return webMethodReturn as Dictionary<string, string>;

            var mensagens = new Dictionary<string, string>();

            var retorno = GetItens(webMethodReturn.ToString());

            var resposta = (Retorno)retorno;

            if (resposta != null && resposta.Mensagens.Count > 0)
            {
                foreach (var mensagemRetorno in resposta.Mensagens)
                   mensagens[mensagemRetorno.Codigo] = (mensagens.TryGetValue(mensagemRetorno.Codigo, out var anterior) ? anterior + Environment.NewLine : string.Empty) + $"{mensagemRetorno.Mensagem}{Environment.NewLine}Correção: {mensagemRetorno.Correcao}";
            }
            else if (retorno is ConsultarLoteRpsRespostaListaNfse || retorno is tcCancelamentoNfse)
                Xml = webMethodReturn.ToString();
            else if (retorno is tcConfirmacaoCancelamento)
                Xml = webMethodReturn.ToString();

            if (!mensagens.Any())
                Xml = webMethodReturn.ToString();

            return mensagens;
        }

        /// <summary>
        /// Casts the reply to Output and returns its outputXML with the ns2, ns3, ns4 and NS1
        /// prefixes and one declaration form removed. This lets the later searches match bare tag
        /// names. An empty outputXML yields an empty string; a failed cast or a null outputXML
        /// throws, which GetNFSERetorno catches.
        /// </summary>
        private string ConvertObject(object webMethodReturn)
        {
            var xml = string.Empty;

            if (((Output)webMethodReturn).outputXML != string.Empty)
            {
                xml = ((Output)webMethodReturn).outputXML;

                xml = xml.
                    Replace("ns3:", string.Empty).
                    Replace(":ns2", string.Empty).
                    Replace(":ns3", string.Empty).
                    Replace(":ns4", string.Empty).
                    Replace(":ns3", string.Empty).
                    Replace("ns2:", string.Empty).
                    Replace("NS1:", string.Empty).
                    Replace(":NS1", string.Empty).
                    Replace("<?xml version=\"1.0\"                     encoding=\"UTF-8\"?>", string.Empty);
            }

            return xml;
        }

        private object GetItens(string xmlWebMethodReturn)
        {
            return DeserializarRetornoXml(xmlWebMethodReturn);
        }

        public override NFSERetorno Transmitir(NFSETransmitir dados)
        {
            // CurrentOperation is set before anything else, and NFSETransmitir is assigned before
            // posting because every RPS builder reads it.
            CurrentOperation = Operation.Transmitir;

            NFSETransmitir = dados;

            // The reply passes through GetReturnTrasmitir, which may record the protocol, before
            // it is converted into the result.
            return GetNFSERetorno(GetReturnTrasmitir(PostRequestTransmitir(dados)));
        }

        public override NFSERetorno Consultar(NFSEConsultar dados)
        {
            CurrentOperation = Operation.Consultar;

            // Unlike Transmitir, this leaves NFSETransmitir untouched. The protocol lookup in
            // GetNFSERetorno writes to it only if an earlier call set it.
            return GetNFSERetorno(PostRequestConsulta(dados));
        }

        public override NFSERetorno Cancelar(NFSECancelar dados)
        {
            CurrentOperation = Operation.Cancelar;

            return GetNFSERetorno(PostRequestCancel(dados));
        }

        /// <summary>
        /// Parses the reply by text search, not as XML. DataHora is set only when the DataEmissao
        /// text parses as a DateTime under the current culture.
        /// </summary>
        private Retorno DeserializarRetornoXml(string retornoXml)
        {
            var retorno = new Retorno();

            if (DateTime.TryParse(ObterConteudoTagXml(retornoXml, "<DataEmissao>"), out var data))
                retorno.DataHora = data;

            // Sucesso is false only when the text between a literal "<InfNfse>" and "</InfNfse>"
            // is exactly "false". When that exact opening tag is absent, the content is empty and
            // Sucesso is true.
            retorno.Sucesso = ObterConteudoTagXml(retornoXml, "<InfNfse>") == "false" ? 0 == 1 : 1 == 1;

            // Each pass removes the span that holds the first opening MensagemRetorno tag, so the
            // loop ends once every message has been consumed.
            while (retornoXml.Contains("<MensagemRetorno>"))
            {
                // The slice starts 17 characters before the opening tag and stops just before the
                // matching closing tag. The closing tag remains in the string after Remove. If the
                // opening tag sits within the first 17 characters, inicio is negative and
                // Substring throws.
                var inicio = retornoXml.IndexOf("<MensagemRetorno>")-17;
                var fim = retornoXml.IndexOf("</MensagemRetorno>", inicio);
                var salto = fim - inicio;

                retorno.Mensagens.Add(MontarObjetoXml(retornoXml.Substring(inicio, salto)));
                retornoXml = retornoXml.Remove(inicio, salto);
            }

            return retorno;
        }

        /// <summary>
        /// Each field is the text of the first matching child tag inside the slice, or empty when
        /// that tag is missing.
        /// </summary>
        private MensagemRetorno MontarObjetoXml(string retonoXml)
        {
            var retornoMontado = new MensagemRetorno
            {
                Codigo = ObterConteudoTagXml(retonoXml, "<Codigo>"),
                Mensagem = ObterConteudoTagXml(retonoXml, "<Mensagem>"),
                Correcao = ObterConteudoTagXml(retonoXml, "<Correcao>")
            };

            return retornoMontado;
        }

        /// <summary>
        /// Returns the text between the first opening tag and the first closing tag, whose name is
        /// made by turning "&lt;" into "&lt;/". For example, "&lt;Codigo&gt;E10&lt;/Codigo&gt;"
        /// searched with "&lt;Codigo&gt;" gives "E10". If the closing tag is missing or comes
        /// earlier, the length is negative and Substring throws.
        /// </summary>
        public string ObterConteudoTagXml(string retornoXml, string nomeTag)
        {
            if (retornoXml.Contains(nomeTag))
            {
                var indiceInicial = retornoXml.IndexOf(nomeTag);
                var indiceFinal = retornoXml.IndexOf(nomeTag.Replace("<", "</"));
                var conteudo = retornoXml.Substring(indiceInicial, indiceFinal - indiceInicial).Replace(nomeTag, string.Empty);

                return conteudo;
            }
            else return string.Empty;
        }

        #region Metodos

        /// <summary>
        /// Calls GetProtocolo only for its side effect on NFSETransmitir.Protocolo and returns the
        /// reply unchanged. Any failure is replaced by a generic exception, and the original error
        /// is not kept.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null)
                {
                    GetProtocolo(webMethodReturn);
                }
                return webMethodReturn;
            }
            catch
            {
                throw new Exception("Erro ao retornar o Protocolo");
            }
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // Parameter array for the base class's generic call. It reads NFSETransmitir like the
            // direct transmit path does.
            return new object[] { GetXmlGerarNfseEnvio() };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // Fills NFSETransmitir with the protocol and provider because GetConsultarLoteRpsEnvio
            // reads the provider from that field. This replaces the provider and protocol from any
            // earlier transmission on this instance.
            if (NFSETransmitir == null) NFSETransmitir = new NFSETransmitir();
            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            return new object[] { GetConsultarLoteRpsEnvio(dados.Protocolo) };
        }



        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // From here on webMethodReturn holds the stripped string, so the message and
                // protocol parsing both work on plain text.
                webMethodReturn = ConvertObject(webMethodReturn);
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = GetProtocolo(webMethodReturn),
                    Xml = webMethodReturn.ToString()
                };
            }
            catch
            {
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString()
                };
            }
        }
        #endregion

        #region Classes Auxiliares
        /// <summary>
        /// Holds the parsed reply. Its Mensagens list starts empty, so the loop in
        /// DeserializarRetornoXml can add to it without a null check.
        /// </summary>
        private class Retorno
        {
            public DateTime DataHora { get; set; }
            public bool Sucesso{ get; set; }
            public string Protocolo { get; set; }
            public List<MensagemRetorno> Mensagens { get; set;} = new List<MensagemRetorno>();
        }

        /// <summary>
        /// One message from the reply. Codigo is the key GetMensagensRetorno groups by.
        /// </summary>
        private class MensagemRetorno
        {
            public string Codigo{ get; set; }
            public string Mensagem{ get; set; }
            public string Correcao{ get; set; }
        }
        #endregion
    }
}
