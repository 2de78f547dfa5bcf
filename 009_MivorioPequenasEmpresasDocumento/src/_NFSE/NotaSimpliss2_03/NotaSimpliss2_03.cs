using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03
{
    public class NotaSimpliss2_03 : NotaEletronicaServico
    {
        /// <summary>
        /// Método construtor
        /// </summary>
        /// <param name="certificado">Certificado digital</param>
        /// <param name="ambiente">Ambiente de produção ou homologação</param>
        /// <param name="NFSEConfiguracao">Configuração para parametrizar a forma que o arquivo XML será gerado e seus valores</param>
        public NotaSimpliss2_03(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao)
            : base(certificado, ambiente, NFSEConfiguracao)
        {

        }

        #region Gerar

        /// <summary>
        /// Método para gerar o XML de acordo com os dados
        /// </summary>
        /// <param name="dados">Instância da classe com os dados preenchidos</param>
        private string GetGerarNfseEnvio(NFSETransmitir dados)
        {
            try
            {


                var tcDeclaracaoPrestacaoServico1 = new tcDeclaracaoPrestacaoServico();
                var declaracaoPrestacaoServico = tcDeclaracaoPrestacaoServico1;

                // The Id is the reference the signature at the signing step points to, so it must
                // be set before signing. Example: Numero 15 gives "rps15".
                var infDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico { Id = "rps" + this.NFSETransmitir.Numero };

                var infRps = new tcInfRps() { IdentificacaoRps = this.GetIdentificacaoRps(dados) };

                // Rebuilding the date from its parts drops fractional seconds and leaves the Kind
                // unspecified.
                infRps.DataEmissao = new DateTime(this.NFSETransmitir.DataEmissao.Year, this.NFSETransmitir.DataEmissao.Month,
                           this.NFSETransmitir.DataEmissao.Day, this.NFSETransmitir.DataEmissao.Hour, this.NFSETransmitir.DataEmissao.Minute, this.NFSETransmitir.DataEmissao.Second);
                infRps.Status = (sbyte)this.NFSETransmitir.Status;

                declaracaoPrestacaoServico.InfDeclaracaoPrestacaoServico = infDeclaracaoPrestacaoServico;
                infDeclaracaoPrestacaoServico.Rps = infRps;
                infDeclaracaoPrestacaoServico.Servico = GetServico(dados);
                infDeclaracaoPrestacaoServico.Prestador = GetPrestador(dados);
                infDeclaracaoPrestacaoServico.Tomador = GetTomador(dados);
                infDeclaracaoPrestacaoServico.RegimeEspecialTributacao = (sbyte)dados.RegimeEspecialTributacao;
                infDeclaracaoPrestacaoServico.OptanteSimplesNacional = (sbyte)this.NFSETransmitir.OptanteSimplesNacional;
                // The competence date is the emission date, down to the second.
                infDeclaracaoPrestacaoServico.Competencia = new DateTime(this.NFSETransmitir.DataEmissao.Year, this.NFSETransmitir.DataEmissao.Month,
                           this.NFSETransmitir.DataEmissao.Day, this.NFSETransmitir.DataEmissao.Hour, this.NFSETransmitir.DataEmissao.Minute, this.NFSETransmitir.DataEmissao.Second);
                infDeclaracaoPrestacaoServico.IncentivoFiscal = 1;

                //monta xml de recibo provisório de serviços
                var gerarNfseEnvio = new GerarNfseEnvio { Rps = declaracaoPrestacaoServico };


                // Called before signing and serializing, so whatever it changes is part of both.
                SetSpecifiedProperty(declaracaoPrestacaoServico);
                declaracaoPrestacaoServico.Signature = declaracaoPrestacaoServico.InfDeclaracaoPrestacaoServico.GetSignature<SignatureType>(declaracaoPrestacaoServico.InfDeclaracaoPrestacaoServico.Id, this.Certificado);
                this.Xml = GetXml(gerarNfseEnvio, new string[] { DocumentosEletronicos.Properties.Resources.Simpliss_nfse, DocumentosEletronicos.Properties.Resources.Simpliss_xmldsig_core_schema20020212 });

                var sb = new StringBuilder();
                sb.Append("<nfse:GerarNfseRequest>");
                sb.Append("<nfseCabecMsg>" + cabecalho() + "</nfseCabecMsg>");
                // The signed document travels as text inside CDATA, next to a header that is CDATA
                // itself.
                sb.Append("<nfseDadosMsg><![CDATA[" + this.Xml + "]]></nfseDadosMsg></nfse:GerarNfseRequest>");
                return sb.ToString();
            }
            catch (Exception ex)
            {
                throw ex;
            }

        }

        /// <summary>
        /// Returns the header already wrapped in CDATA. The 2.03 here matches the layout of the
        /// schemas passed to GetXml.
        /// </summary>
        private string cabecalho()
        {
            var sb = new StringBuilder();
            sb.Append("<![CDATA[<cabecalho versao=\"2.03\" xmlns=\"http://www.abrasf.org.br/nfse.xsd\">");
            sb.Append("<versaoDados>2.03</versaoDados></cabecalho>]]>");
            return sb.ToString();
        }


        /// <summary>
        /// Metodo para popular os dados do prestador no XML
        /// </summary>
        /// <param name="dados">Dados do prestador </param>
        /// <returns>Retorna a entidade preenchida com os dados do prestador</returns>
        private tcIdentificacaoPrestador GetPrestador(NFSETransmitir dados)
        {
            return new tcIdentificacaoPrestador
            {
                CpfCnpj = this.GetCpfCnpj(dados.Prestador.CPFCNPJ),
                InscricaoMunicipal = dados.Prestador.IM,
            };
        }

        /// <summary>
        /// Metodo para popular os dados do tomador no XML
        /// </summary>
        /// <param name="dados">Dados do tomador </param>
        /// <returns>Retorna a entidade preenchida com os dados do tomador</returns>
        private tcDadosTomador GetTomador(NFSETransmitir dados)
        {
            var tomador = new tcDadosTomador
            {
                IdentificacaoTomador = new tcIdentificacaoTomador
                {
                    CpfCnpj = this.GetCpfCnpj(dados.Tomador.CPFCNPJ),
                    InscricaoMunicipal = dados.Tomador.IM,
                },
                RazaoSocial = this.NFSETransmitir.Tomador.RazaoSocial,
                Endereco = new tcEndereco
                {
                    Endereco = dados.Tomador.Endereco.Logradouro,
                    Numero = dados.Tomador.Endereco.Numero,
                    Bairro = dados.Tomador.Endereco.Bairro,
                    Cep = dados.Tomador.Endereco.CEP,
                    CodigoMunicipio = dados.Tomador.Endereco.CodigoMunicipio,
                    Uf = this.UF(dados.Tomador.Endereco.UF),
                    Complemento = dados.Tomador.Endereco.Complemento,
                    CodigoPais = dados.Tomador.Endereco.CodigoPais.ToString()
                },
                Contato = new tcContato()
                {
                    Telefone = dados.Tomador.Telefone,
                    Email = dados.Tomador.Email

                }
            };
            return tomador;
        }

        /// <summary>
        /// Metodo para popular os dados do serviço no XML
        /// </summary>
        /// <param name="dados">Dados do serviço </param>
        /// <returns>Retorna a entidade preenchida com os dados de serviço</returns>
        private tcDadosServico GetServico(NFSETransmitir dados)
        {
            var servico = new tcDadosServico()
            {
                Valores = this.GetTcValoresDeclaracaoServico(dados),
                IssRetido = (sbyte)dados.Servico.IssRetido,
                ItemListaServico = this.ItemListaServico(dados.Servico.ItemListaServico),
                CodigoCnae = dados.Servico.CodigoCnae,
                CodigoTributacaoMunicipio = dados.Servico.CodigoTributacaoMunicipio,
                Discriminacao = dados.Servico.Discriminacao,
                CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                CodigoPais = dados.Prestador.CodigoPais.ToString(),
                ExigibilidadeISS = (sbyte)dados.Servico.ExigibilidadeIss,
                MunicipioIncidencia = dados.Prestador.CodigoMunicipio,
                ResponsavelRetencao = dados.Servico.IssRetido == Confirmacao.Sim ? (sbyte?)1 : null,
                ResponsavelRetencaoSpecified = dados.Servico.IssRetido == Confirmacao.Sim
            };
            return servico;
        }

        /// <summary>
        /// Metodo para popular os dados do UF de acordo com Sigla
        /// </summary>
        /// <param name="UF">sigla de UF</param>
        /// <returns>Retorna a entidade preenchida UF</returns>
        private tsUf UF(string UF) { return Enum.GetValues(typeof(tsUf)).Cast<tsUf>().ToList().Find(x => x.ToString() == UF); }

        /// <summary>
        /// Metodo para popular o codigo da Item Lista de Serviço
        /// </summary>
        /// <param name="itemListaServico">Codigo da lista de serviço para serem populados</param>
        /// <returns>Retorna a entidade preenchida com o codigo da lista de serviço</returns>
        private tsItemListaServico ItemListaServico(string itemListaServico)
        {
            // Compares as integers after removing "Item" from each member name, so "107" and
            // "0107" both match a member named Item0107. The input and every member name must
            // parse as int, or FormatException is thrown. With no match, the result is
            // default(tsUf...).
            return Enum.GetValues(typeof(tsItemListaServico)).Cast<tsItemListaServico>().ToList().Find(x => int.Parse(x.ToString().Replace("Item", "")) == int.Parse(itemListaServico));
        }

        /// <summary>
        /// Metodo para popular os empostos e aliquotas do serviço
        /// </summary>
        /// <param name="dados">Campos que serão populados</param>
        /// <returns>Retorna a entidade preenchida com os impostos e aliquotas do serviço</returns>
        private tcValoresDeclaracaoServico GetTcValoresDeclaracaoServico(NFSETransmitir dados)
        {
            return new tcValoresDeclaracaoServico
            {
                ValorServicos = dados.Servico.ValorServico,
                ValorPis = dados.Servico.ValorPis,
                ValorCofins = dados.Servico.ValorCofins,
                ValorInss = dados.Servico.ValorInss,
                ValorIr = dados.Servico.ValorIr,
                ValorCsll = dados.Servico.ValorCsll,
                ValorIss = dados.Servicos.Sum(x => x.ValorIss),
                Aliquota = dados.Servico.Aliquota,
                DescontoIncondicionado = dados.Servico.DescontoIncondicionado,
            };
        }

        /// <summary>
        /// Metodo para popular a entidade com os dados de identificação do RPS
        /// </summary>
        /// <param name="dados"></param>
        /// <returns>Retorna a entidade com os campos preenchidos de identificação</returns>
        private tcIdentificacaoRps GetIdentificacaoRps(NFSETransmitir dados)
        {
            return new tcIdentificacaoRps
            {
                Numero = dados.Numero,
                Serie = dados.Serie,
                Tipo = (sbyte)dados.Servico.TipoTributacao,
            };
        }

        /// <summary>
        /// Metodo para popular a identificação do Prestador se é CPF ou CNPJ 
        /// </summary>
        /// <param name="CpfCnpj">Campo informado</param>
        /// <returns> Retorna a entidade preenchida com CPF ou CNPJ </returns>
        private tcCpfCnpj GetCpfCnpj(string CpfCnpj)
        {
            return new tcCpfCnpj
            {
                Item = CpfCnpj,
                ItemElementName = CpfCnpj.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
            };
        }
        #endregion

        /// <summary>
        /// Get WSDL
        /// </summary>
        private string GetEnderecoWsdl()
        {
            // Any environment other than production selects the homologation address.
            return (this.Ambiente == Ambiente.Producao ? "https://wsblumenau1.simplissweb.com.br/nfseservice.svc?wsdl" : "http://wshomologacao.simplissweb.com.br/nfseservice.svc?wsdl");
        }

        /// <summary>
        /// Metodo para retornar a entidade preenchida com a mensagens de retorno
        /// </summary>
        /// <param name="webMethodReturn">Retorno do webservice</param>
        /// <returns>Retorna a entidade com as mensagens de retorno</returns>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // Mensagens must stay first in this initializer. GetMensagensRetorno can overwrite
                // this.Xml, and the Xml member below reads it afterwards, so it gets the reply
                // text whenever no messages were found.
                return new NFSERetorno
                {
                    Mensagens = this.GetMensagensRetorno(webMethodReturn),
                    Protocolo = this.NFSETransmitir != null ? this.NFSETransmitir.Protocolo : "",
                    Xml = this.Xml,
                    XmlConsulta = webMethodReturn.ToString()
                };
            }
            catch (Exception)
            {
                // ignored
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString()
                };
            }
        }

        /// <summary>
        /// Popula as mensagens de retorno
        /// </summary>
        /// <param name="webMethodReturn">Retorno do webservice</param>
        /// <returns>Retorna os dicionario contendo as mensagens de retorno</returns>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            // A reply already converted to a dictionary is returned unchanged.
            if (webMethodReturn is Dictionary<string, string>)
                return webMethodReturn as Dictionary<string, string>;

            var mensagensRetorno = new Dictionary<string, string>();

            var itens = this.GetItens(webMethodReturn.ToString());

            // GetItens always returns a Retorno, possibly with an empty message list.
            var simplissRetorno = itens as Retorno;
            if (simplissRetorno != null && simplissRetorno.Mensagens.Count > 0)
            {
                foreach (var mensagem in simplissRetorno.Mensagens)
                {
                    // Messages with the same Codigo (two empty codes included) are joined under
                    // one key, separated by a newline. Example value: "Campo inválido" +
                    // newline + "Correção: Informe o CNPJ".
                    var texto = string.Format("{0}{2}Correção: {1}", mensagem.Mensagem, mensagem.Correcao, Environment.NewLine);
                    mensagensRetorno[mensagem.Codigo] = mensagensRetorno.ContainsKey(mensagem.Codigo)
                        ? mensagensRetorno[mensagem.Codigo] + Environment.NewLine + texto
                        : texto;
                }
            }
            else if (itens is ConsultarLoteRpsRespostaListaNfse || itens is tcCancelamentoNfse)
            {
                this.Xml = webMethodReturn.ToString();
            }
            else if (itens is tcConfirmacaoCancelamento)
            {
                this.Xml = webMethodReturn.ToString();
            }

            // With no messages, the reply text replaces the request XML in this.Xml.
            if (!mensagensRetorno.Any())
                this.Xml = webMethodReturn.ToString();

            return mensagensRetorno;
        }

        /// <summary>
        /// Metodo para conversão do XML
        /// </summary>
        /// <param name="xmlWebMethodReturn">XML de retorno a ser convertido</param>
        /// <returns>Retorna um objeto genérico o qual será feito uma convesão posteriormente para outro tipo especifico</returns>
        private object GetItens(string xmlWebMethodReturn)
        {
            return DeserializarRetornoXml(xmlWebMethodReturn);
        }

        /// <summary>
        /// Tratamento manual para gerar o o objeto do retorno.
        /// </summary>
        /// <param name="retornoXml">XML de retorno a ser convertido</param>
        /// <returns></returns>
        private Retorno DeserializarRetornoXml(string retornoXml)
        {
            var retorno = new Retorno();
            DateTime dataHora;
            // DataHora is set only when DataEmissao parses as a date. Otherwise it keeps its
            // default.
            if (DateTime.TryParse(this.ObterConteudoTagXml(retornoXml, "<DataEmissao>"), out dataHora))
                retorno.DataHora = dataHora;

            // Sucesso is false only when the text between the InfNfse tags is exactly "false". A
            // reply without that tag gives "" and so counts as success.
            retorno.Sucesso = Convert.ToInt32(ObterConteudoTagXml(retornoXml, "<InfNfse>") == "false" ? 0 : 1) != 0;

            while (retornoXml.Contains("<MensagemRetorno>"))
            {
                // "<MensagemRetorno>" is 17 characters. The slice starts 17 characters before the
                // opening tag and ends 17 past the start of the closing tag. With the opening tag
                // at 40 and the closing tag at 120, it covers 23 to 137 (length 114). Removing it
                // deletes the opening tag, so each pass takes one message and the loop ends.
                var inicioTag = retornoXml.IndexOf("<MensagemRetorno>") - 17;
                var termino = retornoXml.IndexOf("</MensagemRetorno>") + 17;

                var valor = termino - inicioTag;

                retorno.Mensagens.Add(MontarObjetoXml(retornoXml.Substring(inicioTag, valor)));

                retornoXml = retornoXml.Remove(inicioTag, valor);
            }

            return retorno;
        }

        /// <summary>
        /// Returns the text between the first opening tag and the first closing tag, e.g.
        /// "&lt;a&gt;&lt;Codigo&gt;E10&lt;/Codigo&gt;&lt;/a&gt;" with "&lt;Codigo&gt;" gives "E10".
        /// The tag must be written exactly as given, with no attributes. If the closing tag is
        /// absent or comes first, the length is negative and Substring throws.
        /// </summary>
        public string ObterConteudoTagXml(string retornoXml, string nomeTag)
        {
            // validar se existe tag
            if (retornoXml.Contains(nomeTag))
            {
                var inicio = retornoXml.IndexOf(nomeTag);
                var fim = retornoXml.IndexOf(nomeTag.Replace("<", "</"));

                var conteudo = retornoXml.Substring(inicio, fim - inicio).Replace(nomeTag, "");
                return conteudo;
            }
            else
                return "";

        }


        /// <summary>
        /// Monta a classe de mensagens de acordo a mensagem recebida
        /// </summary>
        /// <param name="retonoXml">XML com a mensagem de retorno</param>
        /// <returns>Retorna a mensagem de retorno </returns>
        private MensagemRetorno MontarObjetoXml(string retonoXml)
        {
            var msgs = new MensagemRetorno();
            msgs.Codigo = this.ObterConteudoTagXml(retonoXml, "<Codigo>");
            msgs.Mensagem = this.ObterConteudoTagXml(retonoXml, "<Mensagem>");
            msgs.Correcao = this.ObterConteudoTagXml(retonoXml, "<Correcao>");

            return msgs;
        }

        /// <summary>
        /// Ajustar o retorno do web method
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            return webMethodReturn;
        }

        #region Métodos para consultar

        private string GetConsultarLoteRpsEnvio(NFSEConsultar dados)
        {
            var consultarLoteRpsEnvio = new ConsultarNfseRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador { CpfCnpj = GetCpfCnpj(dados.Prestador.CPFCNPJ), InscricaoMunicipal = dados.Prestador.IM },
                IdentificacaoRps = new Resources.Class.tcIdentificacaoRps() { Numero = dados.Lote, Serie = dados.identificacaoRps.Serie, Tipo = (sbyte)Convert.ToInt32(dados.identificacaoRps.Tipo) }
            };

            this.Xml = this.GetXml(consultarLoteRpsEnvio, new string[] { DocumentosEletronicos.Properties.Resources.Simpliss_nfse, DocumentosEletronicos.Properties.Resources.Simpliss_xmldsig_core_schema20020212 });

            var sb = new StringBuilder();
            sb.Append("<nfse:ConsultarNfseRpsRequest>");
            sb.Append("<nfseCabecMsg>" + cabecalho() + "</nfseCabecMsg>");
            sb.Append("<nfseDadosMsg><![CDATA[" + this.Xml + "]]></nfseDadosMsg></nfse:ConsultarNfseRpsRequest>");
            return sb.ToString();

        }

        private string GetUsuarioSenha()
        {
            return "<P1 xmlns=\"http://www.sistema.com.br/Sistema.Ws.Nfse.Cn\" >" + this.NFSETransmitir.Usuario + "</P1><P2 xmlns=\"http://www.sistema.com.br/Sistema.Ws.Nfse.Cn\" >" + this.NFSETransmitir.Senha + "</P2>";
        }


        private string GetXmlConsultarLoteRps()
        {
            return "<ConsultarLoteRpsEnvio><Prestador xmlns=\"http://www.sistema.com.br/Nfse/arquivos/nfse_3.xsd\"><Cnpj>" + this.NFSETransmitir.Prestador.CPFCNPJ + "</Cnpj><InscricaoMunicipal>" + this.NFSETransmitir.Prestador.IM + "</InscricaoMunicipal></Prestador><Protocolo xmlns=\"http://www.sistema.com.br/Nfse/arquivos/nfse_3.xsd\">" + this.NFSETransmitir.Protocolo + "</Protocolo></ConsultarLoteRpsEnvio>";
        }

        private string GetProtocolo(object webMethodReturn)
        {
            try
            {

                // Removing the namespace declaration and " >" lets plain "<Protocolo>" match in
                // GetValorTag.
                webMethodReturn = webMethodReturn.ToString().Replace("xmlns=\"http://www.sistema.com.br/Nfse/arquivos/nfse_3.xsd\"", "").Replace(" >", ">");

                if (webMethodReturn != null)
                    this.NFSETransmitir.Protocolo = this.GetValorTag(webMethodReturn.ToString(), "Protocolo");

                return this.NFSETransmitir.Protocolo;
            }
            catch
            {
                // Any failure surfaces the raw reply text as the exception message.
                throw new Exception(webMethodReturn.ToString());
            }
        }

        private object AguardarProcessamentoLote()
        {
            var tentativa = 0;
            var situacao = 0;
            var retWebService = new object();
           
            this.CurrentOperation = Operation.Consultar;

            do
            {
                tentativa++;

                retWebService = ThreadUtils.WaitAndExecute(() => this.GetWebService().ExecuteMethod<object>(
                            "http://www.sistema.com.br/Sistema.Ws.Nfse/INfseService/ConsultarSituacaoLoteRps",
                                    new object[] { GetConsultarSituacaoLoteRpsEnvio() }
                            ), tentativa == 0 ? 30000 : 30000);

                // Situacao "2" maps to 2 and anything else to 3, so polling continues only while
                // the reply reports 2.
                situacao = int.Parse((GetValorTag(retWebService.ToString().Replace("xmlns=\"http://www.sistema.com.br/Nfse/arquivos/nfse_3.xsd\"", "").Replace(" >", ">"), "Situacao")) == "2" ? "2" : "3");
            } while (situacao < 3 && tentativa < 5);

            return retWebService;
        }



        private string GetConsultarSituacaoLoteRpsEnvio()
        {
            string xml = this.GetXmlConsultarSituacaoLoteRps();

            var sb = new StringBuilder();
            sb.Append("<ConsultarSituacaoLoteRps xmlns=\"http://www.sistema.com.br/Sistema.Ws.Nfse\">");
            sb.Append(xml);
            sb.Append("<pParam>" + GetUsuarioSenha() + "</pParam></ConsultarSituacaoLoteRps>");

            return sb.ToString();
        }

        private string GetXmlConsultarSituacaoLoteRps()
        {
            return "<ConsultarSituacaoLoteRpsEnvio><Prestador xmlns=\"http://www.sistema.com.br/Nfse/arquivos/nfse_3.xsd\"><Cnpj>" + this.NFSETransmitir.Prestador.CPFCNPJ + "</Cnpj><InscricaoMunicipal>" + this.NFSETransmitir.Prestador.IM + "</InscricaoMunicipal></Prestador><Protocolo xmlns=\"http://www.sistema.com.br/Nfse/arquivos/nfse_3.xsd\">" + this.NFSETransmitir.Protocolo + "</Protocolo></ConsultarSituacaoLoteRpsEnvio>";
        }

        /// <summary>
        /// Returns the text of the first occurrence, e.g. "&lt;Protocolo&gt;123&lt;/Protocolo&gt;"
        /// gives "123". It returns empty when the opening tag is absent. A missing closing tag
        /// makes Remove throw.
        /// </summary>
        private string GetValorTag(string xml, string name)
        {
            if (xml != null)
            {
                if (!string.IsNullOrEmpty(xml) && xml.Contains("<" + name + ">"))
                {
                    var codigo = xml.Remove(0, xml.IndexOf("<" + name + ">"));
                    codigo = codigo.Remove(codigo.IndexOf("</" + name + ">")).Replace("<" + name + ">", "");
                    return codigo;
                }
            }

            return string.Empty;
        }
        #endregion

        #region Métodos para cancelar

        private object GetCancelarNfseEnvio(NFSECancelar dados)
        {
            var pedido = new tcPedidoCancelamento
            {
                InfPedidoCancelamento = new tcInfPedidoCancelamento
                {
                    Id = "NFSE" + dados.Numero,
                    CodigoCancelamento = 2,
                    IdentificacaoNfse = new tcIdentificacaoNfse
                    {
                        CpfCnpj = this.GetCpfCnpj(dados.Prestador.CPFCNPJ),
                        CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                        InscricaoMunicipal = dados.Prestador.IM,
                        Numero = dados.Numero,
                    }

                }
            };

            // The envelope holds a reference to pedido, so the Signature assigned afterwards is
            // still serialized.
            var cancelarNfseEnvio = new CancelarNfseEnvio { Pedido = pedido };

            pedido.Signature = pedido.InfPedidoCancelamento.GetSignature<SignatureType>(pedido.InfPedidoCancelamento.Id, this.Certificado);

            this.Xml = this.GetXml(cancelarNfseEnvio, new string[] { DocumentosEletronicos.Properties.Resources.Simpliss_nfse, DocumentosEletronicos.Properties.Resources.Simpliss_xmldsig_core_schema20020212 });

            var sb = new StringBuilder();
            sb.Append("<nfse:CancelarNfseRequest>");
            sb.Append("<nfseCabecMsg>" + cabecalho() + "</nfseCabecMsg>");
            sb.Append("<nfseDadosMsg><![CDATA[" + this.Xml + "]]></nfseDadosMsg>");
            sb.Append("</nfse:CancelarNfseRequest>");



            // Removes the XML declaration wherever it appears, including inside the CDATA payload.
            return sb.ToString().Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");
        }

        #endregion
        /// <summary>
        /// Metodo para construir os parametros do web method cancelar
        /// </summary>
        /// <param name="dados">Dados para cancelar a nota</param>
        /// <returns></returns>
        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { this.GetCancelarNfseEnvio(dados) };
        }

        /// <summary>
        /// Metodo para construir os parametros do web method consultar
        /// </summary>
        /// <param name="dados">Dados para consultar a nota</param>
        /// <returns></returns>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // Credentials, protocol and provider are copied into NFSETransmitir because the
            // request builders and GetNFSERetorno read them from there.
            if (this.NFSETransmitir == null)
                this.NFSETransmitir = new NFSETransmitir();

            this.NFSETransmitir.Protocolo = dados.Protocolo;
            this.NFSETransmitir.Usuario = dados.Usuario;
            this.NFSETransmitir.Senha = dados.Senha;
            this.NFSETransmitir.Prestador = dados.Prestador;
            return new object[] { this.GetConsultarLoteRpsEnvio(dados) };
        }

        /// <summary>
        /// Metodo para construir os parametros do web method transmitir
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { this.GetGerarNfseEnvio(this.NFSETransmitir) };
        }
        /// <summary>
        /// Obtém o endereço do wsdl, caso não esteja informado nas configurações, pegar do método "GetEnderecoWsdl"
        /// </summary>
        /// <returns></returns>
        protected override string GetWsdl()
        {
            // A configured address takes precedence. A null configuration or an empty address
            // falls back to the built-in one.
            return string.IsNullOrEmpty(this.ConfiguracaoNFSe?.EnderecoWsdl) ? this.GetEnderecoWsdl() : this.ConfiguracaoNFSe.EnderecoWsdl;
        }


        /// <summary>
        /// Metodo para inicializar os parametros do webservice
        /// </summary>
        protected override void InitializeParameters()
        {
            // These action names must match the ones the service contract declares for each
            // operation.
            this.ServiceName = "NfseService";
            this.TrasmitirWebServiceMethodName = "http://nfse.abrasf.org.br/INfseService/GerarNfse";
            this.ConsultarWebServiceMethodName = "http://nfse.abrasf.org.br/INfseService/ConsultarNfseRps";
            this.CancelarWebServiceMethodName = "http://nfse.abrasf.org.br/INfseService/CancelarNfse";

        }


        /// <summary>
        /// Retorna a instancia do objeto responsavel por fazer a solitação SOAP
        /// </summary>
        /// <returns></returns>
        protected override DocumentosEletronicos.Resources.Class.IWebService GetWebService()
        {

            // A new client is created on every call, with the current WSDL and certificate.
            return new DocumentosEletronicos.Resources.Class.SoapWebServiceBlumenau(this.GetWsdl(), this.Certificado);
        }
    }
}
