/*
 * Builds, signs and sends NFS-e service invoice requests to the Digifred SOAP web service, and
 * turns its string responses into message dictionaries and result objects. To transmit, it builds
 * a lot holding one RPS from NFSETransmitir, signs the RPS and then the lot, serializes it against
 * embedded schemas and wraps it in a CDATA request envelope. GetReturnTrasmitir then pulls the
 * protocol out of the reply and polls the lot query a few times. Queries and cancellations use the
 * same envelope pattern. Responses are read by plain string searches, not an XML parser, and
 * several methods share the inherited Xml and NFSETransmitir state, so what GetNFSERetorno reports
 * depends on what earlier steps left there.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Digifred.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using System.Xml.Linq;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Digifred
{
    /// <summary>
    /// Digifred provider for the shared NFS-e base class: the overrides supply the WSDL address,
    /// web method names, request parameters and response handling, while the private builders map
    /// NFSETransmitir onto the generated schema types.
    /// </summary>
    public class NotaDigifred : NotaEletronicaServico
    {
        //Usado para manter um controle dos tipos de mensagens de erro ou alerta.
        private class Retorno
        {
            public DateTime DataHora { get; set; }
            /// <summary>
            /// Set to true unless the &lt;Sucesso&gt; tag holds exactly "false", so a response with
            /// no such tag counts as a success.
            /// </summary>
            public bool Sucesso { get; set; }
            public string Protocolo { get; set; }
            /// <summary>
            /// Starts as an empty list so callers can read Count without a null check;
            /// DeserializarRetornoXml appends one entry per message block it cuts out of the
            /// response.
            /// </summary>
            public List<MensagemRetorno> Mensagens { get; set; } = new List<MensagemRetorno>();
        }

        //Usado para tratamento (Montar Objeto) das mensagens de alertas retornadas pela prefeitura.
        private class MensagemRetorno
        {
            public string Codigo { get; set; }
            public string Mensagem { get; set; }
            public string Correcao { get; set; }
        }

        /// <summary>
        /// Passes the certificate, environment and configuration straight to the base class; the
        /// certificate is later used both to sign requests and to open the SOAP connection.
        /// </summary>
        public NotaDigifred(System.Security.Cryptography.X509Certificates.X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao) : base(certificado, ambiente, NFSEConfiguracao) { }

        /// <summary>
        /// Schema texts handed to GetXml when the lot is serialized; the query and cancellation
        /// requests are serialized without them.
        /// </summary>
        private string[] GetSchemas()
        {
            return new[]
            {
                Properties.Resources.Digifred_nfse,
                Properties.Resources.Digifred_xmldsig_core_schema
            };
        }

        private EnviarLoteRpsEnvio GetEnviarLoteRps()
        {
            var enviarLoteRpsEnvio = new EnviarLoteRpsEnvio {
                LoteRps = GetLoteRps()
            };
            return enviarLoteRpsEnvio;
        }

        /// <summary>
        /// Id and NumeroLote both come from NFSETransmitir.Numero, so number 15 gives Id "lote15",
        /// and QuantidadeRps is fixed at 1 to match the single entry from GetListaRps. A CPFCNPJ
        /// longer than 11 characters is tagged as Cnpj, otherwise as Cpf: 14 digits give Cnpj, 11
        /// give Cpf.
        /// </summary>
        private tcLoteRps GetLoteRps()
        {
            var tcLoteRps = new tcLoteRps {
                Id = "lote" + NFSETransmitir.Numero,
                versao = "2.00",
                NumeroLote = NFSETransmitir.Numero,
                CpfCnpj = new tcCpfCnpj {
                    ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                    Item = NFSETransmitir.Prestador.CPFCNPJ
                },
                InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                QuantidadeRps = 1,
                ListaRps = GetListaRps()
            };
            return tcLoteRps;
        }

        private tcDeclaracaoPrestacaoServico[] GetListaRps()
        {
            var tcDeclaracaoPrestacaoServico = new[] {
                new tcDeclaracaoPrestacaoServico {
                    // The Id "rps" plus the number is the reference GetXmlEnviarLoteRpsEnvio signs
                    // against. IncentivoFiscal becomes 1 only for
                    // OptanteSimplesNacionalInicioAtividade and 2 for any other value. The RPS
                    // Tipo is fixed at 1, and both dates keep only their date part.
                    InfDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico {
                        Id = "rps" + NFSETransmitir.Numero,
                        Competencia = NFSETransmitir.DataCompetencia.Date,
                        Servico = GetServico(),
                        Prestador = GetIdentificacaoPrestador(),
                        Tomador = GetDadosTomador(),
                        OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                        RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                        IncentivoFiscal = NFSETransmitir.IncentivoFiscal == IncentivoFiscal.OptanteSimplesNacionalInicioAtividade ? (sbyte)1 : (sbyte)2,
                        Rps = new tcInfRps {
                            IdentificacaoRps = new tcIdentificacaoRps {
                                Numero = NFSETransmitir.Numero,
                                Serie = NFSETransmitir.Serie,
                                Tipo = 1
                            },
                            DataEmissao = NFSETransmitir.DataEmissao.Date,
                            Status = (sbyte)NFSETransmitir.Status
                        }
                    }
                }
            };
            return tcDeclaracaoPrestacaoServico;
        }

        /// <summary>
        /// Copies the tomador's name, address and contact into the schema type field by field, with
        /// no checks, so a null Tomador or Endereco fails here with a NullReferenceException.
        /// </summary>
        private tcDadosTomador GetDadosTomador()
        {
            var dadosTomador = new tcDadosTomador {
                IdentificacaoTomador = GetIdentificacaoTomador(),
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                Endereco = new tcEndereco {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Complemento = NFSETransmitir.Tomador.Endereco.Complemento,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = NFSETransmitir.Tomador.Endereco.UF,
                    Cep = NFSETransmitir.Tomador.Endereco.CEP
                },
                Contato = new tcContato {
                    Telefone = NFSETransmitir.Tomador.Telefone,
                    Email = NFSETransmitir.Tomador.Email
                }
            };

            return dadosTomador;
        }

        /// <summary>
        /// An empty municipal registration is turned into null, so no empty value is sent; null
        /// stays null because null differs from "".
        /// </summary>
        private tcIdentificacaoTomador GetIdentificacaoTomador()
        {
            var _tcIdentificacaoTomador = new tcIdentificacaoTomador {
                CpfCnpj = new tcCpfCnpj {
                    ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                    Item = NFSETransmitir.Tomador.CPFCNPJ
                },
                InscricaoMunicipal = NFSETransmitir.Tomador.IM != "" ? NFSETransmitir.Tomador.IM : null
            };
            return _tcIdentificacaoTomador;
        }

        /// <summary>
        /// Uses the same length rule as the lot header: more than 11 characters means Cnpj,
        /// otherwise Cpf.
        /// </summary>
        private tcIdentificacaoPrestador GetIdentificacaoPrestador()
        {
            var tcIdentificacaoPrestador = new tcIdentificacaoPrestador {
                CpfCnpj = new tcCpfCnpj {
                    ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                    Item = NFSETransmitir.Prestador.CPFCNPJ
                },
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
            return tcIdentificacaoPrestador;
        }

        /// <summary>
        /// ItemListaServico is left-padded with zeros to four characters, so "105" becomes "0105"
        /// and "1401" is unchanged. IssRetido maps Nao to 2 and every other value to 1.
        /// MunicipioIncidencia reuses the place-of-service code.
        /// </summary>
        private tcDadosServico GetServico()
        {
            var tcDadosServico = new tcDadosServico {
                Valores = GetValoresDeclaracaoServico(),
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico.PadLeft(4, '0'),
                CodigoMunicipio = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                IssRetido = NFSETransmitir.Servico.IssRetido == Confirmacao.Nao ? (sbyte)2 : (sbyte)1,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ExigibilidadeISS = (sbyte)NFSETransmitir.Servico.ExigibilidadeIss,
                MunicipioIncidencia = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico,
                NumeroProcesso = NFSETransmitir.Servico.NumeroProcesso
            };

            // ResponsavelRetencao is set only when the ISS is withheld; otherwise the field keeps
            // its default.
            if (NFSETransmitir.Servico.IssRetido == Confirmacao.Sim) {
                tcDadosServico.ResponsavelRetencao = 1;
            }

            return tcDadosServico;
        }

        /// <summary>
        /// Each Specified flag is set to true, so every optional amount is written out even when it
        /// is zero. ValorServicos has no flag and is always present.
        /// </summary>
        private tcValoresDeclaracaoServico GetValoresDeclaracaoServico()
        {
            var tcValoresDeclaracaoServico = new tcValoresDeclaracaoServico {
                ValorServicos = NFSETransmitir.Servico.ValorServico,
                ValorDeducoes = NFSETransmitir.Servico.ValorDeducoes,
                ValorDeducoesSpecified = true,
                ValorPis = NFSETransmitir.Servico.ValorPis,
                ValorPisSpecified = true,
                ValorCofins = NFSETransmitir.Servico.ValorCofins,
                ValorCofinsSpecified = true,
                ValorInss = NFSETransmitir.Servico.ValorInss,
                ValorInssSpecified = true,
                ValorCsll = NFSETransmitir.Servico.ValorCsll,
                ValorCsllSpecified = true,
                OutrasRetencoes = NFSETransmitir.Servico.OutrasRetencoes,
                OutrasRetencoesSpecified = true,
                ValorIss = NFSETransmitir.Servico.ValorIss,
                ValorIssSpecified = true,
                Aliquota = NFSETransmitir.Servico.Aliquota,
                AliquotaSpecified = true,
                DescontoCondicionado = NFSETransmitir.Servico.DescontoCondicionado,
                DescontoCondicionadoSpecified = true,
                DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado,
                DescontoIncondicionadoSpecified = true,
                ValorIr = NFSETransmitir.Servico.ValorIr,
                ValorIrSpecified = true
            };

            return tcValoresDeclaracaoServico;
        }

        /// <summary>
        /// Returns the parsed Retorno typed as object, so GetMensagensRetorno can test it with type
        /// checks.
        /// </summary>
        private object GetItens(string xmlWebMethodReturn)
        {
            return DeserializarRetornoXml(xmlWebMethodReturn);
        }

        /// <summary>
        /// If the base class already passes a ready dictionary, it is returned as is. Otherwise the
        /// response is normalized and parsed, and each message becomes a dictionary entry keyed by
        /// its code.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {                                    
            if (webMethodReturn is Dictionary<string, string>) {
                return (Dictionary<string, string>)webMethodReturn;
            }

            var result = new Dictionary<string, string>();

            object itens = GetItens(TratarXmlRetorno(webMethodReturn.ToString()));
            var itensRetorno = itens as Retorno;

            //Se possuir mensagens de alerta ou erro, exibirá apenas os detalhes referente às mesmas.
            if (itensRetorno != null && itensRetorno.Mensagens.Count > 0) {
                // Each entry's text is the message, a line break, then "Correção: " and the
                // correction: message "X" with correction "Y" gives "X", newline, "Correção: Y".
                foreach (MensagemRetorno m in itensRetorno.Mensagens) {
                    // Codes become dictionary keys, so messages sharing a code are joined under one
                    // key.
                    var texto = string.Format("{0}{2}Correção: {1}", m.Mensagem, m.Correcao, Environment.NewLine);
                    if (result.ContainsKey(m.Codigo))
                        result[m.Codigo] += Environment.NewLine + texto;
                    else
                        result.Add(m.Codigo, texto);
                }
            }
            else if (itens is ConsultarLoteRpsResposta || itens is tcCancelamentoNfse) {
                Xml = TratarXmlRetorno(webMethodReturn.ToString());

            } else if (itens is tcConfirmacaoCancelamento) {
                Xml = TratarXmlRetorno(webMethodReturn.ToString());
            }

            // When no message was collected, the normalized response is stored in Xml.
            // GetNFSERetorno reports that value unless the operation is a query.
            if (!result.Any()) {
                Xml = TratarXmlRetorno(webMethodReturn.ToString());
            }

            return result;
        }

        /// <summary>
        /// Returns the text between the first "&lt;name&gt;" and the next "&lt;/name&gt;", or an
        /// empty string for null or empty input or when the opening tag is absent. For example,
        /// "&lt;a&gt;&lt;Numero&gt;7&lt;/Numero&gt;&lt;/a&gt;" with name "Numero" gives "7".
        /// </summary>
        private string GetValorTag(string xml, string name)
        {
            if (xml != null) {
                if (!string.IsNullOrEmpty(xml) && xml.Contains("<" + name + ">")) {
                    var valor = xml.Remove(0, xml.IndexOf("<" + name + ">"));
                    valor = valor.Remove(valor.IndexOf("</" + name + ">")).Replace("<" + name + ">", "");

                    return valor;
                }
            }

            return string.Empty;
        }

        /// <summary>
        /// Removes the ns1 prefix in both the "ns1:" and ":ns1" forms and turns escaped angle
        /// brackets back into markup, so the inner XML the service returns as text can be searched
        /// by tag. It also drops an exact uppercase UTF-8 declaration. Other entities such as
        /// &amp;amp; are left as they are.
        /// </summary>
        public string TratarXmlRetorno(string xml)
        {
            return xml
                .Replace("ns1:", "")
                .Replace(":ns1", "")
                .Replace("&lt;", "<")
                .Replace("&gt;", ">")
                .Replace("<?xml version=\"1.0\" encoding=\"UTF-8\"?>", "");
        }

        /// <summary>
        /// Parses a response into a Retorno by string slicing. The response's contents decide which
        /// of two message layouts is expected.
        /// </summary>
        private Retorno DeserializarRetornoXml(string retornoXml)
        {
            DateTime dataHora;

            var retorno = new Retorno();

            // DataHora keeps its default when the tag is missing or does not parse; TryParse uses
            // the current culture.
            if (DateTime.TryParse(ObterConteudoTagXml(retornoXml, "<DataHora>"), out dataHora))
                retorno.DataHora = dataHora;

            retorno.Sucesso = ObterConteudoTagXml(retornoXml, "<Sucesso>") == "false" ? false : true;

            // O webMethod Consultar Lote traz a lista de mensagens processadas com o termo <Mensagem></Mensagem>;
            // O webMethod receber lote traz a lista de mensagens processadas com o termo <MensagemRetorno></MensagemRetorno>;  
            if (retornoXml.Contains("ListaMensagemRetornoLote")) {
                // Each pass cuts from the first <IdentificacaoRps> to just past the first
                // </Mensagem> (the +11 is that closing tag's length), turns the cut into a
                // message, and removes it from the string. The loop ends once no <Mensagem> is
                // left.
                while (retornoXml.Contains("<Mensagem>")) {                     
                    // Formatação da linha inicial.
                    int inicio = retornoXml.IndexOf("<IdentificacaoRps>");

                    // Formatação da linha final.
                    int final = (retornoXml.IndexOf("</Mensagem>") + 11);
                    
                    int tamanho = (final - inicio);

                    // The cut still contains its <Codigo>, <Mensagem> and <Correcao> tags, which
                    // MontarObjetoXml reads.
                    retorno.Mensagens.Add(MontarObjetoXml(retornoXml.Substring(inicio, tamanho)));

                    retornoXml = retornoXml.Remove(inicio, tamanho);
                }
            }
            else {
                // In this layout the cut starts 17 characters before <MensagemRetorno> and stops
                // just before </MensagemRetorno>, so the closing tag stays in the string. Removing
                // the opening tag is what lets the loop end. With the opening tag at index 100 and
                // the closing tag at 250, it cuts 167 characters starting at index 83.
                while (retornoXml.Contains("<MensagemRetorno>")) {
                    // Formatação da linha inicial.
                    int inicio = retornoXml.IndexOf("<MensagemRetorno>") - 17;

                    // Formatação da linha final.
                    int final = retornoXml.IndexOf("</MensagemRetorno>");

                    int tamanho = (final - inicio);

                    retorno.Mensagens.Add(MontarObjetoXml(retornoXml.Substring(inicio, tamanho)));

                    retornoXml = retornoXml.Remove(inicio, tamanho);
                }
            }

            return retorno;
        }

        //Método para montar xml retornado e populá-lo no objeto de mensagem.
        private MensagemRetorno MontarObjetoXml(string retonoXml)
        {
            // Each field comes from the first occurrence of its tag in the fragment, and a missing
            // tag gives an empty string rather than null.
            return new MensagemRetorno
            {
                Codigo = ObterConteudoTagXml(retonoXml, "<Codigo>"),
                Mensagem = ObterConteudoTagXml(retonoXml, "<Mensagem>"),
                Correcao = ObterConteudoTagXml(retonoXml, "<Correcao>"),
            };
        }

        //Metodo para tratamento do Conteúdo do {retornoXml}.
        public string ObterConteudoTagXml(string retornoXml, string nomeTag)
        {
            // The tag is passed with its angle brackets, and the closing tag is derived by turning
            // "<" into "</". The substring runs from the opening tag to the closing one, and then
            // the opening tag text is removed. For example, "<Codigo>E1</Codigo>" with "<Codigo>"
            // gives "E1". Only first occurrences are used.
            if (retornoXml.Contains(nomeTag))
            {
                var inicio = retornoXml.IndexOf(nomeTag);
                var final = retornoXml.IndexOf(nomeTag.Replace("<", "</"));
                var tag = retornoXml.Substring(inicio, final - inicio).Replace(nomeTag, "");
                
                return tag;
            }

            return "";
        }

        /// <summary>
        /// The order matters: SetSpecifiedProperty runs before signing so the signatures cover the
        /// final content. The RPS is signed first, against its "rps" Id. Then the lot is signed
        /// against its "lote" Id, and since the RPS signature sits inside the lot, the lot
        /// signature covers it too.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var enviarLoteRpsEnvio = GetEnviarLoteRps();

            SetSpecifiedProperty(enviarLoteRpsEnvio);

            enviarLoteRpsEnvio.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio.LoteRps.ListaRps[0], enviarLoteRpsEnvio.LoteRps.ListaRps[0].InfDeclaracaoPrestacaoServico.Id, Certificado);
            enviarLoteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio, enviarLoteRpsEnvio.LoteRps.Id, Certificado);

            // Stores the serialized lot in the shared Xml property; GetNFSERetorno can later
            // return it as the result XML.
            Xml = GetXml(enviarLoteRpsEnvio, GetSchemas());

            //Retira a declaração xml inicial.
            Xml = Xml.Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");

            // The header and the lot are each sent inside CDATA, so the service gets the signed
            // XML as text and not as child elements of the request.
            var retorno = new StringBuilder();

            retorno.Append("<RecepcionarLoteRpsRequest xmlns=\"http://nfse.abrasf.org.br\">");
            retorno.Append(GetCabecalho());
            retorno.Append("<nfseDadosMsg xmlns=\"\">");
            retorno.Append("<![CDATA[");
            retorno.Append(Xml);
            retorno.Append("]]>");
            retorno.Append("</nfseDadosMsg>");
            retorno.Append("</RecepcionarLoteRpsRequest>");
            return retorno.ToString();
        }

        /// <summary>
        /// A fixed header declaring data version 2.00, matching the versao set on the lot; every
        /// request here uses it.
        /// </summary>
        private string GetCabecalho()
        {
            var retorno = new StringBuilder();

            retorno.Append("<nfseCabecMsg xmlns=\"\"><![CDATA[<cabecalho xmlns=\"http://www.abrasf.org.br/nfse.xsd\" versao=\"2.00\"><versaoDados>2.00</versaoDados></cabecalho>]]></nfseCabecMsg>");
            return retorno.ToString();
        }

        /// <summary>
        /// Builds the lot query request. While transmitting, the prestador comes from
        /// NFSETransmitir, so the polling done by AguardarProcessamentoLote identifies the same
        /// issuer as the lot it sent.
        /// </summary>
        private string GetConsultarNfseLoteRpsEnvio(NFSEConsultar nfseConsultar)
        {
            var tcIdentificacaoPrestador = new tcIdentificacaoPrestador();

            //Usado tratamento abaixo, pq estava dando conflito na consulta de notas no mesmo lote.
            if (CurrentOperation == Operation.Transmitir) {
                tcIdentificacaoPrestador = new tcIdentificacaoPrestador {
                    CpfCnpj = new tcCpfCnpj {
                        ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                        Item = NFSETransmitir.Prestador.CPFCNPJ
                    },
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                };
            } else {
                    tcIdentificacaoPrestador = new tcIdentificacaoPrestador {
                    CpfCnpj = new tcCpfCnpj {
                        ItemElementName = nfseConsultar.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                        Item = nfseConsultar.Prestador.CPFCNPJ
                    },
                    InscricaoMunicipal = nfseConsultar.Prestador.IM
                };
            }

            var retorno = new StringBuilder();

            retorno.Append("<ConsultarLoteRpsRequest xmlns=\"http://nfse.abrasf.org.br\">");
            retorno.Append(GetCabecalho());
            retorno.Append("<nfseDadosMsg xmlns=\"\">"); 
            retorno.Append("<![CDATA[");
            // The query is serialized without the schema list, unlike the transmitted lot.
            retorno.Append(GetXml(new ConsultarLoteRpsEnvio {
                Protocolo = nfseConsultar.Protocolo,
                Prestador = tcIdentificacaoPrestador
            }));
            retorno.Append("]]>");
            retorno.Append("</nfseDadosMsg>");
            retorno.Append("</ConsultarLoteRpsRequest>");
            return retorno.ToString();
        }

        /// <summary>
        /// The NFSEConsultar built here carries only the protocol and the document number. The full
        /// prestador, municipal registration included, is only used when CurrentOperation is
        /// Transmitir.
        /// </summary>
        private string GetConsultaSituacaoLoteRPS(string protocolo)
        {
            var objNFSEConsultarLoteRpsEnvio = new NFSEConsultar {
                Protocolo = protocolo,
                Prestador = new Prestador {CPFCNPJ = NFSETransmitir.Prestador.CPFCNPJ}          
            };    

            return GetConsultarNfseLoteRpsEnvio(objNFSEConsultarLoteRpsEnvio);
        }
        
        /// <summary>
        /// The cancellation code is fixed at 2, and the Id "cancel" is the reference the Pedido
        /// signature points to.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var retorno = new CancelarNfseEnvio {
                Pedido = new tcPedidoCancelamento {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento {
                                                IdentificacaoNfse = new tcIdentificacaoNfse {
                                                Numero = dados.Numero,
                                                CpfCnpj = new tcCpfCnpj {
                                                    ItemElementName = dados.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                                                    Item = dados.Prestador.CPFCNPJ
                                                },                    
                                                CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                                                InscricaoMunicipal = dados.Prestador.IM
                                            },
                        CodigoCancelamento = 2,
                        Id = "cancel"
                    }
                }
            };

            // Specified flags are set before signing so the signed content matches what is
            // serialized next.
            SetSpecifiedProperty(retorno);
            retorno.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(retorno.Pedido, retorno.Pedido.InfPedidoCancelamento.Id, Certificado);
            
            var strRetorno = new StringBuilder();
            strRetorno.Append("<CancelarNfseRequest xmlns=\"http://nfse.abrasf.org.br\">");
            strRetorno.Append(GetCabecalho());
            strRetorno.Append("<nfseDadosMsg xmlns=\"\">");
            strRetorno.Append("<![CDATA[");
            // The signed Pedido is put into a fresh CancelarNfseEnvio for serialization, so the
            // signature and the content go out together.
            strRetorno.Append(GetXml(new CancelarNfseEnvio {   Pedido = retorno.Pedido  }));
            strRetorno.Append("]]>");
            strRetorno.Append("</nfseDadosMsg>");
            strRetorno.Append("</CancelarNfseRequest>");
            
            return strRetorno.ToString();
        }

        /// <summary>
        /// Drops everything up to the end of the first "&lt;Protocolo&gt;" (the +11 skips that
        /// tag), removes line breaks and one fixed sequence of closing tags, and keeps the rest as
        /// the protocol. The check looks for "Protocolo" without brackets. Any exception is
        /// rethrown with the raw response as its message.
        /// </summary>
        private void GetProtocolo(object webMethodReturn)
        {
            try {
                if (webMethodReturn.ToString().Contains("Protocolo")) {
                    NFSETransmitir.Protocolo = webMethodReturn.ToString().Remove(0, webMethodReturn.ToString().IndexOf("<Protocolo>") + 11)
                    .Replace("\r\n", "")
                    .Replace("</Protocolo></EnviarLoteRpsResposta></outputXML></ns1:RecepcionarLoteRpsResponse>", "");
                } 
            }
            catch {
                throw new Exception(webMethodReturn.ToString());
            }
        }

        /// <summary>
        /// Reads the Situacao element from the response as an XDocument, ignoring namespaces. Any
        /// failure gives null instead of an exception.
        /// </summary>
        private string GetSituacao(object webMethodReturn)
        {
            try {
                return webMethodReturn.ToXDocument().GetNodeValue("Situacao".ToXPathElement(useNamedSpaceFromXDocument: false));
            }
            catch {
                return null;
            }
        }

        /// <summary>
        /// Builds a query identity that holds only the prestador's document and municipal
        /// registration, with no protocol.
        /// </summary>
        private NFSEConsultar GetNfseConsultar(string cpfCnpj, string inscricaoMunicippal)
        {
            return new NFSEConsultar {
                Prestador = new Prestador {
                    CPFCNPJ = cpfCnpj,
                    IM = inscricaoMunicippal
                }
            };
        }

        /// <summary>
        /// The configured address wins; the built-in URL is used only when the configuration or its
        /// EnderecoWsdl is null or empty.
        /// </summary>
        protected override string GetWsdl()
        {
            return string.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl) ? "https://sim.digifred.net.br/frederico/nfse/ws/principal/wsdl" : ConfiguracaoNFSe.EnderecoWsdl;
        }

        /// <summary>
        /// Names the base class uses to reach the service. ConsultarWebServiceMethodName is also
        /// called directly by AguardarProcessamentoLote.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "NfseWSService";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        /// <summary>
        /// Object initializers run in order, so GetMensagensRetorno, which may write Xml, runs
        /// before Xml is read below. For queries the raw response is returned as Xml. Any exception
        /// collapses the result to the raw response alone.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try {
                return new NFSERetorno {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir == null ? "" : NFSETransmitir.Protocolo,                   
                    //Tratamento para retornar o xml final tratado ou o Web Method Return caso seja consulta.
                    Xml = (!string.IsNullOrEmpty(Xml) && CurrentOperation != Operation.Consultar) ? Xml : webMethodReturn.ToString(),
                    XmlConsulta = webMethodReturn.ToString()
                };
            }
            catch (Exception) {
                return new NFSERetorno() {
                    Xml = webMethodReturn.ToString()
                };
            }
        }

        /// <summary>
        /// A null response is returned unchanged. Otherwise it is unescaped, the protocol is
        /// extracted, and when a protocol is present the reply is replaced by the result of the lot
        /// query. GetNFSERetorno then parses that query result instead of the send reply.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            //Somente executar o comando abaixo quando não houver erro
            //ao transmitir.
            if (webMethodReturn != null) {
                //Otimizar leitura do Xml para que apareçam apenas os dados necessários.
                webMethodReturn = webMethodReturn.ToString().Replace("&lt;", "<").Replace("&gt;", ">");

                //Método responsável por quebrar o xml retornado da prefeitura e trazer apenas o protocolo.
                GetProtocolo(webMethodReturn);

                //Verificar fluxo de sucesso de retorno na prefeitura.
                if (NFSETransmitir.Protocolo != null) {
                    webMethodReturn = AguardarProcessamentoLote(NFSETransmitir.Protocolo);
                }
            }

            return webMethodReturn;
        }

        /// <summary>
        /// Makes at most three query attempts, passing 6000 to ThreadUtils.WaitAndExecute each
        /// time, since both branches of the conditional are equal. It repeats while the reply is
        /// empty or contains "E178", and returns the last reply, which after three tries may still
        /// be empty or contain that code. Each attempt opens a new SoapWebService.
        /// </summary>
        private string AguardarProcessamentoLote(string protocolo)
        {
            var tempo = 0;
            string retornarLoteRps = null;
            do {
                tempo++;
                retornarLoteRps = ThreadUtils.WaitAndExecute(() => GetWebService().ExecuteMethod<string>(ConsultarWebServiceMethodName, GetConsultaSituacaoLoteRPS(protocolo)), tempo == 1 ? 6000 : 6000);
            } while ((string.IsNullOrEmpty(retornarLoteRps) || retornarLoteRps.Contains("E178")) && tempo < 3);
            
            return retornarLoteRps;
        }

        /// <summary>
        /// The cancellation request is the only argument to the CancelarNfse method.
        /// </summary>
        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        /// <summary>
        /// Creates NFSETransmitir if needed and overwrites its Protocolo and Prestador with the
        /// query's values, so GetNFSERetorno can report the protocol afterwards.
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir == null) NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;

            return new object[] { GetConsultarNfseLoteRpsEnvio(dados)};
        }

        /// <summary>
        /// Building the argument also stores the serialized lot in Xml as a side effect.
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetXmlEnviarLoteRpsEnvio()};
        }

        /// <summary>
        /// Returns a new service instance on each call, bound to the current WSDL address and
        /// certificate.
        /// </summary>
        protected override IWebService GetWebService()
        {
            return new SoapWebService(GetWsdl(), Certificado);
        } 
    }
}
