/*
 * Builds the XML for sending and cancelling a service invoice through two SOAP proxies, and turns
 * the service's text reply into an NFSERetorno. Transmitir first stores its input in the inherited
 * NFSETransmitir member and then posts a header and a body. The body is built from a tree of
 * serializable types rooted at nfseLote, filled field by field from NFSETransmitir. Replies are
 * read by plain string searches for tags rather than by an XML parser: the protocol, the status
 * code and each error block are cut out by index. The inherited Xml member is shared state,
 * written when the body is built and again when a reply carries no messages.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.NfseImperatriz_CancelamentoNfse;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.NfseImperatriz_RecepcaoNfse;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaImperatriz.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaImperatriz.Resourses.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using System.Web.Services;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;


namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaImperatriz
{
    public class NfseImperatriz : NotaEletronicaServico
    {
        public NfseImperatriz(X509Certificate2 certificado , Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }
        private cabecalhoNfseLote cabecalhoNfseLote()
        {
            cabecalhoNfseLote obj = new cabecalhoNfseLote()
            {
                versao = "1.00",
                ambiente = TAmb.Item2

            };
            return obj;
        }
        /// <summary>
        /// Header for transmission: Ambiente.Producao maps to TAmb.Item1 and any other environment
        /// to TAmb.Item2, always with version "1.00".
        /// </summary>
        private string GetXMLCabecalho()
        {
            cabecalhoNfseLote cabecalho = new cabecalhoNfseLote()
            {
                ambiente = Ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2,
                versao = "1.00"
            };

            return  GetXml(cabecalho);
        }
        /// <summary>
        /// Stores the serialized body in the inherited Xml member and strips only the exact
        /// declaration string shown, so a declaration with other quoting, casing or attributes
        /// would stay in the text sent.
        /// </summary>
        private string GetXMLNfse(NFSETransmitir dadosEnviar)
        {
            Xml  = GetXml(nfseLote(dadosEnviar));
             Xml = Xml.Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");
             return Xml.ToString();
        }
        private autenticacao GerarAutenticacaoToken(string token)
        {
            return new autenticacao()
            {
                token= token
            };

        }
        /// <summary>
        /// Assembles the whole body. notaIntermediada is fixed to TBoolean.Item2 and intermediador
        /// is never set, so it stays null. The issue date comes from the stored NFSETransmitir, not
        /// from dadosEnvio, which is why Transmitir must assign that member before posting.
        /// </summary>
        private nfseLote nfseLote(NFSETransmitir dadosEnvio)
        {
            return new nfseLote()
            {
                codigoMunicipio = dadosEnvio.Prestador.CodigoSiafi.ToString(),
                dtEmissao = GetDataEmissao().ToString("s"),
                notaIntermediada = TBoolean.Item2,
                autenticacao = GerarAutenticacaoToken( dadosEnvio.Token),
                prestador = prestador(dadosEnvio),
                tomador = tomador(dadosEnvio),
                deducoes = deducoes(),
                detalhamentoNota = detalhamentoNota(dadosEnvio),
                atividadeExecutada = atividadeExecutada(dadosEnvio)
            };
        }
        /// <summary>
        /// Rebuilding from the components drops fractional seconds, so ToString("s") gives a value
        /// like 2020-03-05T14:07:09 with no milliseconds.
        /// </summary>
        private DateTime GetDataEmissao()
        {
            return new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day,
                NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second);
        }
        /// <summary>
        /// The person type and document split depend only on CPFCNPJ length: 11 digits gives Item1
        /// with cpf filled, and 14 digits gives Item2 with cnpj filled. A length of 12 or 13 gives
        /// Item2 with both cpf and cnpj empty. A null CPFCNPJ throws here.
        /// </summary>
        private prestador prestador(NFSETransmitir dadosEnvio)
        {
            return new prestador()
            {
                tipoPessoa = dadosEnvio.Prestador.CPFCNPJ.Length > 11 ? TTipoPessoa.Item2 : TTipoPessoa.Item1,
                cpf = dadosEnvio.Prestador.CPFCNPJ.Length <= 11 ? dadosEnvio.Prestador.CPFCNPJ : "",
                cnpj = dadosEnvio.Prestador.CPFCNPJ.Length >= 14 ? dadosEnvio.Prestador.CPFCNPJ : "",
                inscricaoMunicipal = dadosEnvio.Prestador.IM,
                razaoSocial = dadosEnvio.Prestador.RazaoSocial,
                endereco = endereco(dadosEnvio.Prestador.Endereco),
                email = dadosEnvio.Prestador.Email,
                telefoneDdd = dadosEnvio.Prestador.telefoneDDD,
                telefoneNumero = dadosEnvio.Prestador.telefone
            };
        }
        /// <summary>
        /// Unlike the provider, cpf and cnpj are filled only for an exact length of 11 or 14.
        /// exterior is TBoolean.Item2 when CodigoPais is 1058 and Item1 for any other code.
        /// </summary>
        private tomador tomador(NFSETransmitir dadosEnvio)
        {
            return new tomador()
            {
                tomadorIdentificado = dadosEnvio.Tomador.CPFCNPJ.Length > 11 ? TBoolean.Item2 : TBoolean.Item1,
                tipoPessoa = dadosEnvio.Tomador.CPFCNPJ.Length > 11 ? TTipoPessoa.Item2 : TTipoPessoa.Item1,
                cpf = dadosEnvio.Tomador.CPFCNPJ.Length == 11 ? dadosEnvio.Tomador.CPFCNPJ : "",
                cnpj = dadosEnvio.Tomador.CPFCNPJ.Length == 14 ? dadosEnvio.Tomador.CPFCNPJ : "",
                inscricaoMunicipal = dadosEnvio.Tomador.IM,
                razaoSocial = dadosEnvio.Tomador.RazaoSocial,
                exterior = dadosEnvio.Tomador.Endereco.CodigoPais == 1058 ? TBoolean.Item2 : TBoolean.Item1,
                endereco = endereco(dadosEnvio.Tomador.Endereco),
                email = dadosEnvio.Tomador.Email,
                telefoneDdd = dadosEnvio.Tomador.TelefoneDDD,
                telefoneNumero = dadosEnvio.Tomador.Telefone

            };
        }
        /// <summary>
        /// Convert.ToInt32 needs digits only: "01001000" becomes 1001000, losing the leading zero,
        /// and a value with a hyphen throws FormatException. descricaoEstado is the resolved enum
        /// name, so an unknown UF is written as "SC" in both state fields.
        /// </summary>
        private  endereco endereco(Endereco dadosEndereco)
        {
            return new endereco()
            {
                logradouro=  dadosEndereco.Logradouro,
                complemento= dadosEndereco.Complemento,
                bairro = dadosEndereco.Bairro,
                cep=Convert.ToInt32(dadosEndereco.CEP),
                codigoMunipio=dadosEndereco.CodigoSiafi.ToString(),
                descricaoMunicipio=dadosEndereco.DescricaoMunicipio,
                codigoEstado=UF(dadosEndereco.UF),
                descricaoEstado=UF(dadosEndereco.UF).ToString()
            };
        }

        /// <summary>
        /// Matches the text against the enum names by exact, case-sensitive comparison, so "sc" or
        /// null finds no match and falls back to TUf.SC.
        /// </summary>
        private TUf UF(string UF)
        {
            foreach (var item in Enum.GetValues(typeof(TUf)))
            {
                if (UF == item.ToString())
                    return (TUf)item;
            }
            return TUf.SC;
        }



        /// <summary>
        /// tipoTributacao is Item8 for a Simples Nacional option of Sim and Item3 otherwise.
        /// tipoRecolhimento is fixed to Item1. The rate is formatted with two decimals in the
        /// current culture and commas become dots, so 2.5 under a comma culture gives "2,50" and
        /// then "2.50".
        /// </summary>
        private atividadeExecutada atividadeExecutada(NFSETransmitir dadosEnvio)
        {
            return new atividadeExecutada()
            {
                codigoServico =  dadosEnvio.Servico.ItemListaServico,
                descricaoServico = dadosEnvio.Servico.Discriminacao,
                codigoAtividade = dadosEnvio.Servico.CodigoCnae.ToString(),
                descricaoAtividade = dadosEnvio.Servico.Discriminacao,// optou por colocar a mesmma descrição do serviço
        localPrestacao = localPrestacao(dadosEnvio),
                tipoTributacao = dadosEnvio.OptanteSimplesNacional==Confirmacao.Sim?TTipoTributacao.Item8:TTipoTributacao.Item3,
                tipoRecolhimento =  TTipoRecolhimento.Item1,
                aliquota =  dadosEnvio.Servico.Aliquota.ToString("N2").Replace(",",".")
            };
        }
        /// <summary>
        /// descricaoEstado here is the raw UF text from the provider's address, not the resolved
        /// enum name used in endereco.
        /// </summary>
        private localPrestacao localPrestacao(NFSETransmitir dadosEnvio)
        {
            return new localPrestacao()
            {
                codigoEstado = UF(dadosEnvio.Prestador.Endereco.UF),
                descricaoEstado = dadosEnvio.Prestador.Endereco.UF,
                codigoMunipio=  dadosEnvio.Prestador.CodigoSiafi.ToString(),
                descricaoMunicipio=  dadosEnvio.Prestador.Endereco.DescricaoMunicipio,
            };
            
        }
        /// <summary>
        /// Always sends a single deduction type, TTipoDeducao.Item1, whatever the input holds.
        /// </summary>
        private deducoes deducoes()
        {
            return new deducoes()
            {
                tipo = TTipoDeducao.Item1
            };
        }
        private detalhamentoNota detalhamentoNota(NFSETransmitir dadosEnvio)
        {
            return new detalhamentoNota()
            {
                descricaoNota = dadosEnvio.Servico.Discriminacao,
                itensServico = item(dadosEnvio),
                totais = totais(dadosEnvio)
            };
        }
        private itensServico itensServico(NFSETransmitir dadosEnvio)
        {
            return new itensServico()
            {
                item = item(dadosEnvio)
            };
        }
        /// <summary>
        /// Always yields a one-element array describing the whole service. valorTotal is
        /// ValorServico times Quantidade, for example 150.00 times 2 gives 300.00.
        /// </summary>
        private item[] item(NFSETransmitir dadosEnvio)
        {
            return new item[] {
                new item()
                {
                    nItem= dadosEnvio.Servico.ItemServico.ToString(),
             tributavel = TBoolean.Item1,
             descricao = dadosEnvio.Servico.Discriminacao,
             quantidade =  dadosEnvio.Servico.Quantidade.ToString(),
             valorUnitario =dadosEnvio.Servico.ValorServico,
             valorTotal =  Convert.ToDecimal(dadosEnvio.Servico.ValorServico*(decimal)dadosEnvio.Servico.Quantidade)
                }

            };
        }
        /// <summary>
        /// Both the note total and the service total take ValorLiquidoNfse, and the base reduction
        /// is always zero.
        /// </summary>
        private totais totais(NFSETransmitir dadosEnvio)
        {
            return new totais()
            {
                valotTotalNota = dadosEnvio.Servico.ValorLiquidoNfse,
                valorTotalServico = dadosEnvio.Servico.ValorLiquidoNfse,
                valorTotalDeducao = dadosEnvio.Servico.ValorDeducoes,
                valorReducaoBC =  Decimal.Zero,
                valorTotalISS = dadosEnvio.Servico.ValorIss
            };
        }

        /// <summary>
        /// The environment here is always TAmb.Item1 and does not follow the Ambiente chosen in the
        /// constructor, unlike GetXMLCabecalho.
        /// </summary>
        private string RetornarXmlCabecalhoCancelamentoNfseLote()
        {
            cabecalhoCancelamentoNfseLote obj = new cabecalhoCancelamentoNfseLote
            {
                versao = "1.00",
                ambiente = TAmb.Item1
            };

            return GetXml(obj);
        }
        /// <summary>
        /// long.Parse throws on a Numero that is empty or not numeric. The date is written in the
        /// sortable "s" format, like the issue date.
        /// </summary>
        private string ObterXMLCancelamento(NFSECancelar dados)
        {
            cancelamentoNfseLote obj = new cancelamentoNfseLote
            {
                numeroNota = long.Parse(dados.Numero),
                chaveSeguranca = dados.CodigoVerificacao,
                codigoMunicipio = dados.Prestador.CodigoSiafi.ToString(),
                autenticacao = GerarAutenticacaoToken(dados.Token),
                dtEmissao = dados.Data.ToString("s")
            };

            return GetXml(obj);
        }

      

        /// <summary>
        /// Sends the header first and the body second, in the order the proxy method takes them,
        /// and returns the reply as text.
        /// </summary>
        private string PostRequestTransmitir(NFSETransmitir dados)
        {
            try
            {
                RecepcaoNFSeService WS = new RecepcaoNFSeService();
                string cab = GetXMLCabecalho();
               return WS.executar(cab, GetXMLNfse(dados))  .ToString();
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Besides returning the protocol, this writes it into NFSETransmitir.Protocolo whenever
        /// that member is set. The outer check looks for the bare word, but extraction needs the
        /// full opening tag, so a reply mentioning the word without the tag yields an empty string.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            string protocolo = "";

            if (webMethodReturn != null)
            {
                if (webMethodReturn.ToString().Contains("protocolo"))
                {
                    string pro = GetAttributeXML(webMethodReturn.ToString(), "protocolo");
                    if (NFSETransmitir != null)
                        NFSETransmitir.Protocolo = pro;
                    protocolo = pro;

                }
            }
            return protocolo;
        }
        /// <summary>
        /// Cuts from the first opening tag to the first closing tag:
        /// "&lt;r&gt;&lt;protocolo&gt;42&lt;/protocolo&gt;&lt;/r&gt;" gives "42". If the opening
        /// tag is present but the closing one is absent, Remove receives -1 and throws.
        /// </summary>
        private string GetAttributeXML(string XMLReturn, string Attribute)
        {
            if (XMLReturn != null)
            {
                if (!String.IsNullOrEmpty(XMLReturn))
                {
                    if (XMLReturn.Contains("<" + Attribute + ">"))
                    {
                        string s = XMLReturn.Remove(0, XMLReturn.IndexOf("<" + Attribute + ">"));
                        s = s.Remove(s.IndexOf("</" + Attribute + ">")).Replace("<" + Attribute + ">", "");
                        return s;
                    }
                }
            }
            return string.Empty;
        }
        private object GetItens(string xmlWebMethodReturn)
        {
            return DeserializarRetornoXml(xmlWebMethodReturn);
        }
        /// <summary>
        /// Sucesso is false only when codigoStatus is exactly "101", so a missing status tag counts
        /// as success. DataHora is set only when the date parses. Each pass removes the error block
        /// it has just read, which is what ends the loop, so two blocks yield two messages in
        /// document order.
        /// </summary>
        private Retorno DeserializarRetornoXml(string retornoXml)
        {
          
            Retorno retorno = new Retorno();

            DateTime dt;
            if (DateTime.TryParse(ObterConteudoTagXml(retornoXml, "<DataEmissao>") , out dt))
            retorno.DataHora = dt;
             retorno.Sucesso = ObterConteudoTagXml(retornoXml, "<codigoStatus>") == "101" ? false : true;

            while (retornoXml.Contains("<erro>"))
            {
                int startIndex = retornoXml.IndexOf("<erro>");
                int endIndex = retornoXml.IndexOf("</erro>") + 7;
                int lenght = endIndex - startIndex;
                retorno.Mensagens.Add(MontarObjetoXml(retornoXml.Substring(startIndex, lenght)));
                retornoXml = retornoXml.Remove(startIndex, lenght);
            }
           return retorno;
        }

        private MensagemRetorno MontarObjetoXml(string retonoXml)
        {
            return new MensagemRetorno()
            {
                Codigo = ObterConteudoTagXml(retonoXml, "<codigo>"),
                Mensagem = ObterConteudoTagXml(retonoXml, "<descricao>"),
                Correcao = ObterConteudoTagXml(retonoXml, "<correcao>")
            };
        }

        /// <summary>
        /// nomeTag must include the angle brackets; the closing tag is derived by inserting a
        /// slash, so "&lt;codigo&gt;E10&lt;/codigo&gt;" with "&lt;codigo&gt;" gives "E10". A
        /// missing closing tag makes the length negative and Substring throws.
        /// </summary>
        public string ObterConteudoTagXml(string retornoXml, string nomeTag)
        {
            if (retornoXml.Contains(nomeTag))
            {
                int posicaoAbertura = retornoXml.IndexOf(nomeTag);
                int posicaoFechamento = retornoXml.IndexOf(nomeTag.Replace("<", "</"));
                string conteudo = retornoXml.Substring(posicaoAbertura, posicaoFechamento - posicaoAbertura)
                    .Replace(nomeTag, "");
                return conteudo;
            }
            return "";
        }

        
        /// <summary>
        /// The order matters: the operation and the stored input are set before posting, because
        /// the body builder and GetProtocolo read NFSETransmitir.
        /// </summary>
        public   override NFSERetorno Transmitir(NFSETransmitir dados)
        {
            CurrentOperation = Operation.Transmitir;
            NFSETransmitir = dados;
            return GetNFSERetorno(GetReturnTrasmitir(PostRequestTransmitir(dados)));
        }
        /// <summary>
        /// The proxy address is set explicitly before the call. The reply goes through the same
        /// parsing as a transmission, so GetProtocolo may write into an NFSETransmitir left over
        /// from an earlier Transmitir.
        /// </summary>
        public override NFSERetorno Cancelar(NFSECancelar dados)
        {
            CurrentOperation = Operation.Cancelar;
            CancelamentoNFSeService WS = new CancelamentoNFSeService();
            WS.Url = "http://stm.imperatriz.d2ti.com.br/wsnfselote/CancelamentoNFSePort?wsdl";
            return GetNFSERetorno(WS.executar(RetornarXmlCabecalhoCancelamentoNfseLote(), ObterXMLCancelamento(dados)));
           
        }
        
        

        /// <summary>
        /// A dictionary passes through unchanged; anything else is parsed as reply text. Each
        /// message reads as the description, a new line, then "Correção: " and the correction. When
        /// no messages are found, the raw reply replaces the inherited Xml member.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            if (webMethodReturn is Dictionary<string, string>)
                return (webMethodReturn as Dictionary<string, string>);
            else
            {
                var mensagensRetorno = new Dictionary<string, string>();

                var retornoWsObj = GetItens(webMethodReturn.ToString());

                var retorno = (Retorno)retornoWsObj;

                if (retorno != null)
                {
                    if (retorno.Mensagens.Count > 0)
                    {
                        // The error code is the dictionary key; messages sharing a code are
                        // joined on new lines.
                        foreach (var erroTemp in retorno.Mensagens)
                            mensagensRetorno[erroTemp.Codigo] = (mensagensRetorno.TryGetValue(erroTemp.Codigo, out var anterior) ? anterior + Environment.NewLine : string.Empty) + string.Format("{0}{2}Correção: {1}", erroTemp.Mensagem, erroTemp.Correcao, Environment.NewLine);
                    }
                }

                if (!mensagensRetorno.Any())
                    Xml = webMethodReturn.ToString();  

                return mensagensRetorno;
            }
        }

        /// <summary>
        /// Any failure while parsing falls back to a result holding only the raw text. A null reply
        /// still throws, because the fallback also calls ToString.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return
                    new NFSERetorno()
                    {
                        Mensagens = GetMensagensRetorno(webMethodReturn),
                        Protocolo = GetProtocolo(webMethodReturn),
                        Xml = webMethodReturn.ToString()
                    };
            }
            catch
            {
                return new NFSERetorno() { Xml = webMethodReturn.ToString() };
            }
        }
      


        /// <summary>
        /// GetProtocolo runs only for its side effect on NFSETransmitir.Protocolo; the local value
        /// is discarded and the reply is returned unchanged. Any failure is replaced by a new
        /// exception carrying a fixed message, without the original as inner exception.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null)
                {
                    string protocolo = GetProtocolo(webMethodReturn);
                }
                return webMethodReturn;
            }
            catch
            {
                throw new Exception("Erro ao retornar o Protocolo");
            }
        }

        /// <summary>
        /// Both branches return the same address, so the production and test environments resolve
        /// alike here.
        /// </summary>
        protected override string GetWsdl()
        {
            return Ambiente == Ambiente.Producao ? "http://stm.imperatriz.d2ti.com.br/wsnfselote/RecepcaoNFSePort?wsdl" : "http://stm.imperatriz.d2ti.com.br/wsnfselote/RecepcaoNFSePort?wsdl";
        }
        /// <summary>
        /// Stores the service and web-method names in inherited members; this class itself calls
        /// the proxies directly.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "RecepcaoNFSeService";
            TrasmitirWebServiceMethodName = "RecepcaoNFSePort";
            CancelarWebServiceMethodName = "CancelarNfse";
            ConsultarWebServiceMethodName = "ConsultarNfsePorRps";
        }
    }
}
