/*
 * Builds, signs and sends RPS batches, lot queries and cancellations for a municipal NFS-e SOAP
 * service, and turns its replies into NFSERetorno results. Each request object is serialized,
 * stripped of its XML declaration and placed as CDATA text inside a header/parameters envelope.
 * When a transmission reply yields a protocol, a ConsultarLoteRps call for that protocol follows
 * at once. Replies are normalized by string replacement, then read either by XmlSerializer or by
 * plain tag searches into Retorno and MensagemRetorno. The inherited Xml property is shared state:
 * request builders write it, GetMensagensRetorno may overwrite it with the reply, and
 * GetNFSERetorno reads it last.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte
{
     /// <summary>
     /// Supplies the service-specific pieces that NotaEletronicaServico asks for through its
     /// overrides: endpoint, operation names, request parameters and reply handling.
     /// </summary>
     internal class NotaJuazeiroNorte : NotaEletronicaServico
     {
          #region Propriedades

          /// <summary>
          /// Last reply parsed by DeserializarRetornoXml. It is left unchanged when a reply has
          /// neither message tag, so it may still hold an earlier result.
          /// </summary>
          private Retorno _RetornoXml { get; set; }
          /// <summary>
          /// Receipt data (lot number, receipt time, protocol) that PreencherRetornoPadrao fills
          /// during transmission and MontarTagRespostaXml echoes into the final XML. On a
          /// query-only path it keeps its defaults.
          /// </summary>
          private RetornoEnvioXml _RetornoEnvioXml { get; set; } = new RetornoEnvioXml();
          private string Protocolo { get; set; } = "";

          #endregion Propriedades 

          #region Construtores

          public NotaJuazeiroNorte(X509Certificate2 certificado, Ambiente ambiente)
               : base(certificado, ambiente)
          {

          }

          #endregion Construtores

          #region Metodos

          /// <summary>
          /// Produces the string parameter for RecepcionarLoteRps. The lot always carries exactly
          /// one RPS, built by GetListaRps from NFSETransmitir.
          /// </summary>
          private string GetXmlEnviarLoteRpsEnvio()
          {
               var xml = new StringBuilder();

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

               SetSpecifiedProperty(lote);

               // Signs the lot over the reference Id "lote", the same value assigned to LoteRps.Id
               // above, so the two must change together.
               lote.Signature = XmlUtils.GetSignature<SignatureType>(lote, lote.LoteRps.Id, Certificado);

               // Namespaces is replaced before every GetXml call in this class. The p1/p2 prefixes
               // chosen here match those declared in the CDATA header below.
               Namespaces = new XmlSerializerNamespaces();
               Namespaces.Add("p1", "http://ws.speedgov.com.br/tipos_v1.xsd");
               Namespaces.Add("p2", "http://ws.speedgov.com.br/enviar_lote_rps_envio_v1.xsd");

               // The serialized request is also stored in the inherited Xml. If the reply later
               // carries error messages, that stored request is what GetNFSERetorno returns.
               Xml = GetXml(lote, Properties.Resources.DuqueCaxias_nfse, Properties.Resources.DuqueCaxias_Tipos_NFSe, Properties.Resources.DuqueCaxias_xmldsig_core_schema);

               // Removes the declaration because the XML is embedded as CDATA text inside the
               // envelope.
               Xml = Xml.Replace(@"<?xml version=""1.0"" encoding=""utf-8""?>", "");

               // Must run while the p1: prefix is still present, because RecalcularAliquotaPadrao
               // searches for "<p1:Aliquota>".
               Xml = RecalcularAliquotaPadrao(Xml);

               xml.Append("<nfse:RecepcionarLoteRps>");
               // The header and the parameters travel as CDATA, so the service receives them as
               // text rather than as child elements of the operation.
               xml.Append(@"<header><![CDATA[<p:cabecalho versao=""1"" xmlns:ds=""http://www.w3.org/2000/09/xmldsig#"" xmlns:p=""http://ws.speedgov.com.br/cabecalho_v1.xsd"" xmlns:p1=""http://ws.speedgov.com.br/tipos_v1.xsd"" xmlns:p2=""http://ws.speedgov.com.br/enviar_lote_rps_envio_v1.xsd"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:schemaLocation=""http://ws.speedgov.com.br/cabecalho_v1.xsd cabecalho_v1.xsd""><versaoDados>1</versaoDados></p:cabecalho>]]></header>");
               xml.Append(@"<parameters><![CDATA[" + Xml + "]]>");
               xml.Append("</parameters></nfse:RecepcionarLoteRps>");

               return xml.ToString();
          }

          /// <summary>
          /// Gets the protocol from a transmission reply. If the reply has no &lt;Protocolo&gt;
          /// tag, it returns whatever NFSETransmitir.Protocolo already held. Any failure while
          /// parsing is rethrown as an Exception whose message is the raw reply.
          /// </summary>
          private string GetProtocolo(object webMethodReturn)
          {
               var xmlRetorno = TratarXmlRetorno(webMethodReturn.ToString());
               try
               {
                    if (webMethodReturn != null && xmlRetorno.Contains("<Protocolo>"))
                    {
                         DeserializarRetornoXml(xmlRetorno);
                         // A message-only reply parsed by TratarRetornoMensagens never sets
                         // Protocolo, so this assignment leaves null in that case.
                         NFSETransmitir.Protocolo = _RetornoXml.Protocolo;
                    }
                    return NFSETransmitir.Protocolo;
               }
               catch
               {
                    throw new Exception(webMethodReturn.ToString());
               }
          }

          /// <summary>
          /// Builds the ConsultarLoteRps parameter from the protocol and NFSETransmitir.Prestador,
          /// so Prestador must already be set. GetWebMethodParamsConsultar assigns it first for
          /// this reason.
          /// </summary>
          private string GetConsultarLoteRpsEnvio(string protocolo)
          {
               var xml = new StringBuilder();

               Namespaces = new XmlSerializerNamespaces();
               Namespaces.Add("p1", "http://ws.speedgov.com.br/tipos_v1.xsd");
               Namespaces.Add("p2", "http://ws.speedgov.com.br/consultar_lote_rps_envio_v1.xsd");

               var xmlConsultarLote = GetXml(new ConsultarLoteRpsEnvio
               {
                    Prestador = new tcIdentificacaoPrestador
                    {
                         Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                         InscricaoMunicipal = NFSETransmitir.Prestador.IM
                    },
                    Protocolo = protocolo
               });
               xmlConsultarLote = xmlConsultarLote.Replace(@"<?xml version=""1.0"" encoding=""utf-8""?>", "");

               xml.Append("<nfse:ConsultarLoteRps>");
               xml.Append(@"<header><![CDATA[<p:cabecalho versao=""1"" xmlns:ds=""http://www.w3.org/2000/09/xmldsig#"" xmlns:p=""http://ws.speedgov.com.br/cabecalho_v1.xsd"" xmlns:p1=""http://ws.speedgov.com.br/tipos_v1.xsd""  xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:p2=""http://ws.speedgov.com.br/consultar_lote_rps_envio_v1.xsd"" xsi:schemaLocation=""http://ws.speedgov.com.br/cabecalho_v1.xsd cabecalho_v1.xsd""><versaoDados>1</versaoDados></p:cabecalho>]]></header>");
               xml.Append(@"<parameters><![CDATA[" + xmlConsultarLote + "]]>");
               xml.Append("</parameters></nfse:ConsultarLoteRps>");

               return xml.ToString();
          }

          /// <summary>
          /// Chooses a parser by searching for the response name in the normalized reply. Query and
          /// reception responses go through the tag scanner. An EnviarLoteRpsResposta yields its
          /// first item, and anything else is deserialized as a CancelarNfseResposta.
          /// </summary>
          private object GetItens(string xmlWebMethodReturn)
          {
               if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta") || xmlWebMethodReturn.Contains("RecepcionarLoteRpsResposta"))
               {
                    DeserializarRetornoXml(xmlWebMethodReturn);
                    return _RetornoXml;
               }
               else if (xmlWebMethodReturn.Contains("EnviarLoteRpsResposta"))
                    return XmlUtils.Deserializar<EnviarLoteRpsResposta>(xmlWebMethodReturn).Items[0];
               else
                    return XmlUtils.Deserializar<CancelarNfseResposta>(xmlWebMethodReturn).Item;
          }

          protected override DocumentosEletronicos.Resources.Class.IWebService GetWebService()
               => new JuazeiroDoNorteCESoapWebService(GetWsdl(), Certificado);

          /// <summary>
          /// Builds the CancelarNfse parameter. The cancellation code is the numeric value of
          /// TipoCancelamento written as text, and the signature is taken over the reference Id
          /// "cancel".
          /// </summary>
          private object GetXmlCancelarNfseEnvio(NFSECancelar dados)
          {
               var xml = new StringBuilder();

               Namespaces = new XmlSerializerNamespaces();
               Namespaces.Add("p1", "http://ws.speedgov.com.br/tipos_v1.xsd");
               Namespaces.Add("p2", "http://ws.speedgov.com.br/cancelar_nfse_envio_v1.xsd");


               var objCancelamento = new CancelarNfseEnvio
               {
                    Pedido = new tcPedidoCancelamento
                    {
                         InfPedidoCancelamento = new tcInfPedidoCancelamento
                         {
                              Id = "cancel",
                              CodigoCancelamento = ((Int32)dados.TipoCancelamento).ToString(),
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

               objCancelamento.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(objCancelamento.Pedido, objCancelamento.Pedido.InfPedidoCancelamento.Id, Certificado);

               var xmlCancelamento = GetXml(objCancelamento);
               xmlCancelamento = xmlCancelamento.Replace(@"<?xml version=""1.0"" encoding=""utf-8""?>", "");

               xml.Append("<nfse:CancelarNfse>");
               xml.Append(@"<header><![CDATA[<p:cabecalho versao=""1"" xmlns:ds=""http://www.w3.org/2000/09/xmldsig#"" xmlns:p=""http://ws.speedgov.com.br/cabecalho_v1.xsd"" xmlns:p1=""http://ws.speedgov.com.br/tipos_v1.xsd""  xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:p2=""http://ws.speedgov.com.br/cancelar_nfse_envio_v1.xsd"" xsi:schemaLocation=""http://ws.speedgov.com.br/cabecalho_v1.xsd cabecalho_v1.xsd""><versaoDados>1</versaoDados></p:cabecalho>]]></header>");
               xml.Append(@"<parameters><![CDATA[" + xmlCancelamento + "]]>");
               xml.Append("</parameters></nfse:CancelarNfse>");

               return xml.ToString();
          }

          /// <summary>
          /// Returns a one-element array, matching QuantidadeRps = 1 in the lot.
          /// </summary>
          private tcRps[] GetListaRps()
          {
               return new[] {
                    new tcRps
                    {
                         InfRps = new tcInfRps
                         {
                              Id = $"rps{NFSETransmitir.Numero}{NFSETransmitir.Serie}",
                              IdentificacaoRps = GetIdentificacaoRps(),
                              DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day),
                              NaturezaOperacao = (sbyte)NFSETransmitir.NaturezaOperacao,
                              RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                              OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                              IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
                              Status = (sbyte)NFSETransmitir.Status,
                              Servico = GetServico(),
                              Prestador = GetPrestador(),
                              Tomador = GetTomador()
                         }
                    }};
          }

          private tcIdentificacaoRps GetIdentificacaoRps() => new tcIdentificacaoRps
          {
               Numero = NFSETransmitir.Numero,
               Serie = NFSETransmitir.Serie,
               Tipo = 1  // RPS
          };

          private tcDadosServico GetServico() => new tcDadosServico
          {
               Valores = GetValores(),
               ItemListaServico = NFSETransmitir.Servico.ItemListaServico.GetNumber().SetZerosEsquerda(4),
               CodigoCnae = NFSETransmitir.Servicos[0].CodigoCnae,
               CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
               Discriminacao = NFSETransmitir.Servico.Discriminacao,
               CodigoMunicipio = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico
          };

          private tcIdentificacaoPrestador GetPrestador() => new tcIdentificacaoPrestador
          {
               Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
               InscricaoMunicipal = NFSETransmitir.Prestador.IM
          };

          private tcDadosTomador GetTomador() => new tcDadosTomador
          {
               RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
               IdentificacaoTomador = GetIdentificacaoTomador(),
               Endereco = GetEndereco(),
               Contato = GetContato()
          };

          private tcContato GetContato() => new tcContato
          {
               Telefone = NFSETransmitir.Tomador.Telefone,
               Email = NFSETransmitir.Tomador.Email
          };

          private tcEndereco GetEndereco() => new tcEndereco
          {
               Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
               Numero = NFSETransmitir.Tomador.Endereco.Numero,
               Complemento = NFSETransmitir.Tomador.Endereco.Complemento,
               Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
               Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
               CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
               Uf = NFSETransmitir.Tomador.Endereco.UF
          };

          private tcIdentificacaoTomador GetIdentificacaoTomador() => new tcIdentificacaoTomador
          {
               InscricaoMunicipal = NFSETransmitir.Tomador.IM,
               CpfCnpj = GetCpfCnpj(NFSETransmitir.Tomador.CPFCNPJ),
          };

          /// <summary>
          /// Picks the element by string length. An 11-character value becomes cpf and a
          /// 14-character value becomes cnpj, counted on the string exactly as passed.
          /// </summary>
          private tcCpfCnpj GetCpfCnpj(string cpfCnpj) => new tcCpfCnpj
          {
               ItemElementName = cpfCnpj.Length > 11 ? ItemChoiceType.cnpj : ItemChoiceType.cpf,
               Item = cpfCnpj,
          };

          private tcValores GetValores() => new tcValores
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
               IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido
          };

          /// <summary>
          /// Collects reply messages keyed by code. As a side effect, it sets Xml to the normalized
          /// reply whenever no message was collected.
          /// </summary>
          private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
          {
               // A dictionary result is passed through unchanged.
               if (webMethodReturn is Dictionary<string, string>)
                    return (Dictionary<string, string>)webMethodReturn;

               var dicionario = new Dictionary<string, string>();
               var xmlWebMethod = GetItens(TratarXmlRetorno(webMethodReturn.ToString()));

               var retorno = (Retorno)xmlWebMethod;

               if (retorno != null && retorno.Mensagens.Count > 0)
               {
                    // Messages sharing a code are joined by a line break. Two messages with code
                    // "E10" give "m1⏎Correção: c1⏎m2⏎Correção: c2" under one key.
                    foreach (var item in retorno.Mensagens)
                         dicionario[item.Codigo] = (dicionario.TryGetValue(item.Codigo, out var anterior) ? anterior + Environment.NewLine : "") + $"{item.Mensagem}{Environment.NewLine}Correção: {item.Correcao}";
               } 
               else if(xmlWebMethod is ConsultarLoteRpsRespostaListaNfse || xmlWebMethod is tcCancelamentoNfse)
                    Xml = TratarXmlRetorno(webMethodReturn.ToString());
               else if(xmlWebMethod is tcConfirmacaoCancelamento)
                    Xml = TratarXmlRetorno(webMethodReturn.ToString());

               if (!dicionario.Any())
                    Xml = TratarXmlRetorno(webMethodReturn.ToString());

               return dicionario;
          }

          /// <summary>
          /// Object-initializer assignments run in order, so GetMensagensRetorno has already
          /// updated Xml before the Xml member reads it.
          /// </summary>
          protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
          {
               // Normalized once before the try block so the catch block can still return the
               // reply.
               var xmlRetorno = TratarXmlRetorno(webMethodReturn.ToString());
               try
               {
                    return new NFSERetorno
                    {
                         Mensagens = GetMensagensRetorno(webMethodReturn),
                         Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                         Xml = AdicionarTagRespostaXml(TratarXmlRetorno(Xml))
                    };
               }
               catch
               {                    
                    // When there is no transmission context, or the service reports the NFS-e as
                    // already cancelled, only the XML is returned and no protocol is set.
                    if (NFSETransmitir == null || VerificarStatusCancelamento(xmlRetorno))
                         return new NFSERetorno
                         {
                              Xml = AdicionarTagRespostaXml(xmlRetorno)
                         };

                    return new NFSERetorno
                    {
                         Protocolo = NFSETransmitir.Protocolo != "" ? NFSETransmitir.Protocolo : "",
                         Xml = AdicionarTagRespostaXml(xmlRetorno)
                    };
               }
          }

          /// <summary>
          /// After a transmission, either returns the raw reply (no protocol) or records the
          /// receipt data and replaces the result with the reply of an immediate ConsultarLoteRps
          /// for the protocol.
          /// </summary>
          protected override object GetReturnTrasmitir(object webMethodReturn)
          {
               var protocolo = GetProtocolo(webMethodReturn);
               if (string.IsNullOrEmpty(protocolo))
                    return webMethodReturn;
               else
               {
                    // Must run before the query, because the query result passes through
                    // GetNFSERetorno, which appends the receipt block built from _RetornoEnvioXml.
                    PreencherRetornoPadrao(TratarXmlRetorno(webMethodReturn.ToString()));                    
                    
                    return GetWebService().ExecuteMethod<object>("ConsultarLoteRps", new[] { GetConsultarLoteRpsEnvio(protocolo) });
               }
          }

          protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
          {
               return new object[] { GetXmlCancelarNfseEnvio(dados) };
          }

          /// <summary>
          /// Creates the transmission context when absent. Protocolo lets GetNFSERetorno report it,
          /// and Prestador is read by GetConsultarLoteRpsEnvio.
          /// </summary>
          protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
          {
               if (NFSETransmitir == null)
                    NFSETransmitir = new NFSETransmitir();
               NFSETransmitir.Protocolo = dados.Protocolo;
               NFSETransmitir.Prestador = dados.Prestador;

               return new object[] { GetConsultarLoteRpsEnvio(dados.Protocolo) };
          }

          protected override object[] GetWebMethodParamsTransmitir()
          {
               return new object[] { GetXmlEnviarLoteRpsEnvio() };
          }

          /// <summary>
          /// Production uses one endpoint path; every other Ambiente value uses the other.
          /// </summary>
          protected override string GetWsdl() => Ambiente == Ambiente.Producao ? "http://speedgov.com.br/wsjun/Nfes?wsdl" : "http://speedgov.com.br/wsmod/Nfes?wsdl";

          protected override void InitializeParameters()
          {
               // ConsultarLoteRps is also invoked by name directly in GetReturnTrasmitir, so
               // renaming it here alone does not affect that call.
               ServiceName = "Nfes";
               TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
               ConsultarWebServiceMethodName = "ConsultarLoteRps";
               CancelarWebServiceMethodName = "CancelarNfse";
          }

          public string TratarXmlRetorno(string xml)
          {
               // Drops namespace prefixes and unescapes &lt; and &gt;, because the payload arrives
               // escaped inside the SOAP return. The plain tag searches below depend on this.
               xml = xml.Replace("ns2:", "").Replace(":ns2", "").Replace("p2:", "").Replace("p1:", "").Replace("&lt;", "<").Replace("&gt;", ">").Replace(@"<?xml version=""1.0"" encoding=""UTF-8""?>", "");
               // Only query and cancellation responses have their SOAP wrappers stripped further.
               if (xml.Contains("<ConsultarLoteRpsResponse") || xml.Contains("</CancelarNfseResponse>"))
                    xml = TratarRetornoConsulta(xml);

               return xml;
          }

          /// <summary>
          /// Returns true only when a CancelarNfseResposta contains a MensagemRetorno whose first
          /// &lt;Mensagem&gt; text matches the already-cancelled message exactly.
          /// </summary>
          public bool VerificarStatusCancelamento(string xml)
          {
               if (xml.Contains("<CancelarNfseResposta>"))
               {
                    var xmlCancelarNfseResposta = ObterConteudoTagXml(xml, "<CancelarNfseResposta>");                    
                    if(xmlCancelarNfseResposta.Contains("<MensagemRetorno>"))
                    {
                         if(ObterConteudoTagXml(xmlCancelarNfseResposta, "<Mensagem>") == "Essa NFS-e já está cancelada")
                                  return true;
                    }
               }

               return false;
          }

          /// <summary>
          /// A reply containing both forms is treated as a message reply, because
          /// &lt;MensagemRetorno&gt; is checked first.
          /// </summary>
          public void DeserializarRetornoXml(string retornoXml)
          {
               if (retornoXml.Contains("<MensagemRetorno>"))
                    _RetornoXml = TratarRetornoMensagens(retornoXml);
               else if (retornoXml.Contains("<MensagemRetorno/>"))
                    _RetornoXml = TratarRetornoSucesso(retornoXml);
          }

          public Retorno TratarRetornoSucesso(string retornoXml)
          {
               var retorno = new Retorno();

               // The "T" between date and time is replaced by a space before parsing. If parsing
               // fails, DataHora keeps DateTime's default value.
               var dataReebimento = ObterConteudoTagXml(retornoXml, "<DataRecebimento>").Replace("T", " ");
               if (DateTime.TryParse(dataReebimento, out var dataHora))
                    retorno.DataHora = dataHora;

               retorno.Sucesso = true;
               // A successful reply is marked by Mensagens set to null, not by an empty list.
               retorno.Mensagens = null;
               retorno.Protocolo = ObterConteudoTagXml(retornoXml, "<Protocolo>");

               return retorno;
          }

          public Retorno TratarRetornoMensagens(string retornoXml)
          {
               var retorno = new Retorno();

               var dataHora = ObterConteudoTagXml(retornoXml, "<DataHora>");
               if (DateTime.TryParse(dataHora, out var dataHoraParsed))
                    retorno.DataHora = dataHoraParsed;

               retorno.Sucesso = false;

               // Each pass cuts out the first complete MensagemRetorno block, so the loop ends
               // once none is left.
               while (retornoXml.Contains("<MensagemRetorno>"))
               {
                    int posInicial = retornoXml.IndexOf("<MensagemRetorno>");
                    // The added 18 is the length of "</MensagemRetorno>", so posFinal points just
                    // past the closing tag.
                    int posFinal = (retornoXml.IndexOf("</MensagemRetorno>") + 18);
                    var tamanhoTagMensagem = posFinal - posInicial;

                    retorno.Mensagens.Add(MontarObjetoXml(retornoXml.Substring(posInicial, tamanhoTagMensagem)));
                    retornoXml = retornoXml.Remove(posInicial, tamanhoTagMensagem);
               }

               return retorno;
          }

          public MensagemRetorno MontarObjetoXml(string retonoXml)
          {
               return new MensagemRetorno
               {
                    Codigo = ObterConteudoTagXml(retonoXml, "<Codigo>"),
                    Mensagem = ObterConteudoTagXml(retonoXml, "<Mensagem>"),
                    Correcao = ObterConteudoTagXml(retonoXml, "<Correcao>")
               };
          }

          /// <summary>
          /// Returns the text between the first opening tag and the first matching closing tag, or
          /// "" when the opening tag is absent. For example, "&lt;Codigo&gt;E10&lt;/Codigo&gt;"
          /// with "&lt;Codigo&gt;" gives "E10". Only tags written exactly as nomeTag, with no
          /// attributes, are found.
          /// </summary>
          public string ObterConteudoTagXml(string retornoXml, string nomeTag)
          {
               if (retornoXml.Contains(nomeTag))
               {
                    var posInicialTag = retornoXml.IndexOf(nomeTag);
                    var posFinalTag = retornoXml.IndexOf(nomeTag.Replace("<", "</"));

                    var conteudoTag = retornoXml.Substring(posInicialTag, posFinalTag - posInicialTag).Replace(nomeTag, "");

                    return conteudoTag;
               }
               else return "";
          }

          public string RecalcularAliquotaPadrao(string xml)
          {
               // An absent tag gives "", which Convert.ToDecimal rejects with FormatException.
               var aliquota = ObterConteudoTagXml(xml, "<p1:Aliquota>");
               var valor = Convert.ToDecimal(aliquota, CultureInfo.InvariantCulture);

               // The rate is sent as a percentage with one decimal. For example, "0.05" becomes
               // 5.00 and then "5.0". The value is parsed with the invariant culture, whose
               // decimal separator is a dot. The result is written
               // back with a dot.
               return xml.Replace("<p1:Aliquota>" + aliquota, "<p1:Aliquota>" + Math.Round(valor * 100, 1).ToString().Replace(",", "."));
          }

          /// <summary>
          /// Convert.ToInt32 needs the &lt;NumeroLote&gt; tag to contain digits; an empty value
          /// throws FormatException.
          /// </summary>
          public void PreencherRetornoPadrao(string xml)
          {
               _RetornoEnvioXml.DataRecebimento = ObterConteudoTagXml(xml, "<DataRecebimento>");
               _RetornoEnvioXml.NumeroLote = Convert.ToInt32(ObterConteudoTagXml(xml, "<NumeroLote>"));
               _RetornoEnvioXml.Protocolo = ObterConteudoTagXml(xml, "<Protocolo>");
          }

          /// <summary>
          /// Builds a RecepcionarLoteRpsResposta block from _RetornoEnvioXml. Its parameter is not
          /// read. With defaults, NumeroLote is 0 and Protocolo is empty.
          /// </summary>
          public string MontarTagRespostaXml(string xml)
          {
               var xmlRetorno = new StringBuilder();

               xmlRetorno.AppendLine("<RecepcionarLoteRpsResposta>");
               xmlRetorno.AppendLine($"<NumeroLote>{_RetornoEnvioXml.NumeroLote}</NumeroLote>");
               xmlRetorno.AppendLine("<DataRecebimento>" + _RetornoEnvioXml.DataRecebimento + "</DataRecebimento>");
               xmlRetorno.AppendLine("<Protocolo>" + _RetornoEnvioXml.Protocolo + "</Protocolo>");
               xmlRetorno.AppendLine("</RecepcionarLoteRpsResposta>");

               return xmlRetorno.ToString();
          }

         /// <summary>
         /// Removes the return element and the response wrappers, whose opening tags must match the
         /// exact namespace attribute written here. Line breaks are then stripped, so later tag
         /// searches see one line.
         /// </summary>
         public string TratarRetornoConsulta(string xml)
          {
               var xmlRetorno = "";

               xmlRetorno = xml.Replace("<return>", "");
               xmlRetorno = xmlRetorno.Replace("</return>", "");
               xmlRetorno = xmlRetorno.Replace(@"<ConsultarLoteRpsResponse xmlns=""http://www.abrasf.org.br/ABRASF/arquivos/nfse.xsd"">", "");
               xmlRetorno = xmlRetorno.Replace(@"<CancelarNfseResponse xmlns=""http://www.abrasf.org.br/ABRASF/arquivos/nfse.xsd"">", "");
               xmlRetorno = xmlRetorno.Replace("</ConsultarLoteRpsResponse>", "");
               xmlRetorno = xmlRetorno.Replace("</CancelarNfseResponse>", "");

               xmlRetorno = xmlRetorno.Replace("\n", "").Replace("\r", "");

               return xmlRetorno;
          }

          /// <summary>
          /// Appends the receipt block after a query response or a lot request. Any other XML
          /// yields an empty string.
          /// </summary>
          public string AdicionarTagRespostaXml(string xml)
          {
               var response = MontarTagRespostaXml(xml);

               // The query-response case is checked first, so XML containing both closing tags
               // gets the block after the query response only.
               if (xml.Contains("</ConsultarLoteRpsResposta>"))
                    return xml.Replace("</ConsultarLoteRpsResposta>", "</ConsultarLoteRpsResposta>" + response);
               else if (xml.Contains("</EnviarLoteRpsEnvio>"))
                    return xml.Replace("</EnviarLoteRpsEnvio>", "</EnviarLoteRpsEnvio>" + response);
               else
                    return "";
          }

          #endregion Metodos
     }

     /// <summary>
     /// Holds the receipt data from a transmission reply, with the receipt time stored as a
     /// DateTime.
     /// </summary>
     internal class RetornoEnvioXml
     {
          #region Propriedades

          private DateTime _dataRecebimento;

          public string DataRecebimento
          {
               get
               {
                    // Formatted with the current culture; DateTime.MinValue is returned until a
                    // valid date is set.
                    return _dataRecebimento.ToString();
               }
               set 
               { 
                    // An unparsable value is ignored and the previous date is kept.
                    if(DateTime.TryParse(value.ToString(), out DateTime dataRecebimento))
                         _dataRecebimento = dataRecebimento;
               }
          }
          public int NumeroLote { get; set; }
          public string Protocolo { get; set; }

          #endregion Propriedades
     }

     internal class Retorno
     {
          #region Propriedades

          public DateTime DataHora { get; set; }
          public bool Sucesso { get; set; }
          /// <summary>
          /// Starts as an empty list so TratarRetornoMensagens can add to it directly.
          /// </summary>
          public List<MensagemRetorno> Mensagens { get; set; } = new List<MensagemRetorno>();
          public string Protocolo { get; set; }

          #endregion Propriedades
     }

     internal class MensagemRetorno
     {
          #region Propriedades

          public string Codigo { get; set; }
          public string Mensagem { get; set; }
          public string Correcao { get; set; }

          #endregion Propriedades
     }
}
