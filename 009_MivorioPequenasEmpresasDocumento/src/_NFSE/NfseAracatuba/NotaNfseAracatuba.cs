/*
 * Builds and sends NFS-e requests for one municipal web service and reads its replies.
 * Transmission, query and cancellation all call the same "Execute" method with four parameters: a
 * service-type code, the user, the password and an XML body. Each XML body is serialized from the
 * Resources.Class object trees, then its root element is renamed to NFSE. Every getter reads from
 * the shared NFSETransmitir, so the cancel and query paths copy Prestador, Usuario and Senha into
 * it before building parameters. A transmit reply that parses as an integer is treated as a
 * protocol and triggers an immediate query.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseAracatuba
{
    #region Referencias

    using System;
    using System.Security.Cryptography.X509Certificates;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseAracatuba.Resources.Class;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
    using Mivorio.PequenasEmpresas.Utils;
    using dados = NfseAracatuba.Resources.Class;
    using nota = NfseAracatuba.Resources.Class.NotaAracatuba;

    #endregion

    internal sealed class NotaNfseAracatuba : _NFSE.Resources.Class.Abstract.NotaEletronicaServico
    {
        #region Construtor

        public NotaNfseAracatuba(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente)
        {
        }

        #endregion

        private string GetUsuario()
        {
            return NFSETransmitir.Usuario;
        }

        private string GetSenha()
        {
            // A null password stays null; any other value is passed through
            // CriptografiaMD5.Criptografar before it is sent.
            return NFSETransmitir.Senha == null ? null : CriptografiaMD5.Criptografar(NFSETransmitir.Senha);
        }

        private string GetXmlLoteRps()
        {
            // The lote always carries a single note. Serialization yields a root element named
            // after the NFSEARACATUBA class, and Replace renames it to NFSE. Replace also changes
            // any other occurrence of that text in the XML. The result is kept in Xml, which
            // GetNFSERetorno later returns.
            var notaAracatuba = new nota {NFSE = GetNfse()};
            Xml = GetXml(notaAracatuba.NFSE).Replace("NFSEARACATUBA", "NFSE");
            return Xml;
        }

        private string GetDescricaoServico()
        {
            return NFSETransmitir.Servico.Discriminacao;
        }

        private string GetReterOutrasRetencoes()
        {
            // Yields "S" only for a strictly positive amount, so zero or negative retentions send
            // "N".
            return GetOutrasRetencoes() > 0 ? "S" : "N";
        }

        private string GetDataVencimento()
        {
            // Due date is the emission date itself, in the same dd/MM/yyyy format as
            // GetDataEmissao.
            return NFSETransmitir.DataEmissao.ToString("dd/MM/yyyy");
        }

        private string GetPaisPrestacaoServico()
        {
            // Yields "S" when tomador and prestador share a country code and "N" otherwise.
            return NFSETransmitir.Tomador.Endereco.CodigoPais == NFSETransmitir.Prestador.Endereco.CodigoPais ? "S" : "N";
        }

        private string GetEmailTomador()
        {
            return NFSETransmitir.Tomador.Email;
        }

        private string GetNumeroTomador()
        {
            return NFSETransmitir.Tomador.Endereco.Numero;
        }

        private string GetComplementoTomador()
        {
            // Falls back to the street name when the complement is null or empty, so COMPLEMENTO
            // is filled from Endereco whenever possible.
            return string.IsNullOrEmpty(NFSETransmitir.Tomador.Endereco.Complemento) ? NFSETransmitir.Tomador.Endereco.Logradouro : NFSETransmitir.Tomador.Endereco.Complemento;
        }

        private string GetLogradouroTomador()
        {
            return NFSETransmitir.Tomador.Endereco.Logradouro;
        }

        private string GetPrefixoTomador()
        {
            // Fixed street prefix, sent for every tomador whatever the real street type.
            return "Rua ";
        }

        private string GetCepTomador()
        {
            return NFSETransmitir.Tomador.Endereco.CEP.ToString();
        }

        private string GetBairroTomador()
        {
            return NFSETransmitir.Tomador.Endereco.Bairro;
        }

        private string GetRazaoSocialTomador()
        {
            return NFSETransmitir.Tomador.RazaoSocial;
        }

        private string GetIeTomador()
        {
            return NFSETransmitir.Tomador.IE;
        }

        private string GetTomador()
        {
            return NFSETransmitir.Tomador.CPFCNPJ;
        }

        private string GetObservacao()
        {
            // Returns "" rather than null when Discriminacao is empty, so OBSERVACAO always has a
            // value.
            return string.IsNullOrEmpty(NFSETransmitir.Servico.Discriminacao) ? "" : NFSETransmitir.Servico.Discriminacao;
        }

        private string GetAtividade()
        {
            return NFSETransmitir.Servico.CodigoCnae.ToString();
        }

        private string GetIisRetido()
        {
            return NFSETransmitir.Servico.IssRetido == _NFSE.Resources.Enums.Confirmacao.Sim ? "S" : "N";
        }

        private string GetPais()
        {
            return NFSETransmitir.Tomador.Endereco.CodigoPais.ToString();
        }

        private string GetEstadoPrestacaoServico()
        {
            return NFSETransmitir.Tomador.Endereco.UF;
        }

        private string GetLocalServicoPrestado()
        {
            // "D" when the service municipality code equals the prestador's municipality code,
            // otherwise "F".
            if (NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico == NFSETransmitir.Prestador.CodigoMunicipio)
                return "D";

            return "F";
        }

        private string GetHorarioEmissao()
        {
            return NFSETransmitir.DataEmissao.ToString("HH:mm:ss");
        }

        private string GetDataEmissao()
        {
            return NFSETransmitir.DataEmissao.ToString("dd/MM/yyyy");
        }

        private string GetRps()
        {
            // Pads to 12 digits and splits into three groups of four. For example, "123" becomes
            // "000000000123" and then "0000-0000-0123". A number longer than 12 characters is not
            // padded, and only its first 12 characters are used.
            var value = NFSETransmitir.Numero.PadLeft(12, '0');

            return value.Substring(0, 4) + "-" + value.Substring(4, 4) + "-" + value.Substring(8, 4);
        }

        private string GetVersaoLayout()
        {
            return "1.00";
        }

        private string GetProtocolo(string webMethodReturn)
        {
            // Accepts the reply only when int.TryParse succeeds; that parse tolerates surrounding
            // whitespace, hence the Trim. For example, " 42 " returns "42", while an XML reply
            // returns an empty string.
            if (!string.IsNullOrEmpty(webMethodReturn) && int.TryParse(webMethodReturn, out var value))
                return webMethodReturn.Trim();

            return string.Empty;
        }

        private string GetXmlCancelamento(NFSECancelar dados)
        {
            // LOTE and SEQUENCIA both come from dados.Numero, matching how GetLote and
            // GetSequencial fill them at transmission. Convert.ToInt32 throws on a non-numeric
            // number.
            var nfseCancelamento = new NfseCancelar
            {
                NFSE = new CancelarNfse
                {
                    IDENTIFICACAO = new IdentificacaoCancelamento
                    {
                        INSCRICAO = GetInscricaoMobiliaria(),
                        LOTE = Convert.ToInt32(dados.Numero),
                        SEQUENCIA = Convert.ToInt32(dados.Numero),
                        OBSERVACAO = dados.MotivoCancelamento
                    }
                }
            };

            return GetXml(nfseCancelamento.NFSE).Replace("CancelarNfse", "NFSE");
        }

        private string GetXmlConsulta(string protocolo)
        {
            // The protocol string is converted to the integer LOTE; Convert.ToInt32 turns null
            // into 0 and throws FormatException on non-numeric text.
            return GetXml(new NfseConsulta
            {
                NFSE = new ConsultaNfse
                {
                    IDENTIFICACAO = new IdentificacaoConsulta
                    {
                        INSCRICAO = GetInscricaoMobiliaria(),
                        LOTE = Convert.ToInt32(protocolo)
                    }
                }
            }.NFSE).Replace("ConsultaNfse", "NFSE");
        }

        private string GetMunicipio()
        {
            // Left-pads the municipality code to nine digits, e.g. 1234567 becomes "001234567".
            return NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico.ToString().PadLeft(9, '0');
        }

        private decimal GetRetencao()
        {
            return NFSETransmitir.Servico.OutrasRetencoes;
        }

        private decimal GetImposto()
        {
            // Tax amount is always sent as zero.
            return 0;
        }

        private decimal GetDeducao()
        {
            return NFSETransmitir.Servico.ValorDeducoes;
        }

        private decimal GetAliquota()
        {
            return NFSETransmitir.Servico.Aliquota;
        }

        private decimal GetOutrasRetencoes()
        {
            return NFSETransmitir.Servico.OutrasRetencoes;
        }

        private decimal GetValorCsll()
        {
            return NFSETransmitir.Servico.ValorCsll;
        }

        private decimal GetValorIr()
        {
            return NFSETransmitir.Servico.ValorIr;
        }

        private decimal GetValorInss()
        {
            return NFSETransmitir.Servico.ValorInss;
        }

        private decimal GetValorCofins()
        {
            return NFSETransmitir.Servico.ValorCofins;
        }

        private decimal GetValorPis()
        {
            return NFSETransmitir.Servico.ValorPis;
        }

        private decimal GetValorUnitario()
        {
            return NFSETransmitir.Servico.ValorServico;
        }

        private int GetSituacao()
        {
            // Every transmitted note is sent with situation 1.
            return 1;
        }

        private int GetInscricaoMobiliaria()
        {
            return Convert.ToInt32(NFSETransmitir.Prestador.CMC);
        }

        private int GetMesCompetencia()
        {
            return NFSETransmitir.DataEmissao.Month;
        }

        private int GetAnoCompetencia()
        {
            return NFSETransmitir.DataEmissao.Year;
        }

        private int GetSequencial()
        {
            // Sequence and lote (next method) both derive from the same RPS number, so one number
            // identifies both.
            return Convert.ToInt32(NFSETransmitir.Numero);
        }

        private int GetLote()
        {
            return Convert.ToInt32(NFSETransmitir.Numero);
        }

        private int GetQuantidade()
        {
            return NFSETransmitir.Servico.Quantidade;
        }

        private int GetMunicipioTomador()
        {
            return NFSETransmitir.Tomador.Endereco.CodigoMunicipio;
        }

        private object[] GetConsultaNfse(string protocolo)
        {
            // Parameter order is fixed by the remote method: type, user, password, XML. Usuario
            // and Senha must already be set on NFSETransmitir before this is called.
            var param = new object[4];

            param.SetValue((sbyte)3, 0); //Tipo Serviço, sendo os tipos os seguintes:
                                         //1 – Transmissão de Lote RPS;
                                         //2 – Cancelar uma Nota Fiscal;
                                         //3 – Consultar uma Nota Fiscal;
            param.SetValue(GetUsuario(), 1); //Usuário de acesso do contribuinte.
            param.SetValue(GetSenha(), 2); //Senha de acesso em MD5.
            param.SetValue(GetXmlConsulta(protocolo).ToString(), 3); //XML conforme layout do documento e padrão.

            return param;
        }

        private dados.NFSEARACATUBA GetNfse()
        {
            return new dados.NFSEARACATUBA
            {
                IDENTIFICACAO = GetIdentificacao(),
                NOTAS = GetNota()
            };
        }

        private dados.NOTA[] GetNota()
        {
            // A single NOTA per transmission. NOMEFANTASIA repeats the razão social, and the
            // retention flags for PIS, COFINS, INSS and IR are always "S".
            return new[]
            {
                new dados.NOTA
                {
                    LOTE = GetLote(),
                    RPS = GetRps(),
                    SEQUENCIA = GetSequencial(),
                    DATAEMISSAO = GetDataEmissao(),
                    HORAEMISSAO = GetHorarioEmissao(),
                    LOCAL = GetLocalServicoPrestado(),
                    UFFORA = GetEstadoPrestacaoServico(),
                    MUNICIPIOFORA = GetMunicipio(),
                    PAISFORA = GetPais(),
                    SITUACAO = GetSituacao(),
                    RETIDO = GetIisRetido(),
                    ATIVIDADE = GetAtividade(),
                    ALIQUOTAAPLICADA = GetAliquota(),
                    DEDUCAO = GetDeducao(),
                    IMPOSTO = GetImposto(),
                    RETENCAO = GetRetencao(),
                    OBSERVACAO = GetObservacao(),
                    CPFCNPJ = GetTomador(),
                    RGIE = GetIeTomador(),
                    NOMERAZAO = GetRazaoSocialTomador(),
                    NOMEFANTASIA = GetRazaoSocialTomador(),
                    MUNICIPIO = GetMunicipioTomador(),
                    BAIRRO = GetBairroTomador(),
                    CEP = GetCepTomador(),
                    PREFIXO = GetPrefixoTomador(),
                    LOGRADOURO = GetLogradouroTomador(),
                    COMPLEMENTO = GetComplementoTomador(),
                    NUMERO = GetNumeroTomador(),
                    EMAIL = GetEmailTomador(),
                    DENTROPAIS = GetPaisPrestacaoServico(),
                    DEDMATERIAIS = "N",
                    DATAVENCIMENTO = GetDataVencimento(),
                    PIS = GetValorPis(),
                    RETPIS = "S",
                    COFINS = GetValorCofins(),
                    RETCOFINS = "S",
                    INSS = GetValorInss(),
                    RETINSS = "S",
                    IR = GetValorIr(),
                    RETIR = "S",
                    CSLL = GetValorCsll(),
                    OUTRASRETENCOES = GetOutrasRetencoes(),
                    RETOUTRASRETENCOES = GetReterOutrasRetencoes(),
                    SERVICOS = GetServicos()
                }
            };
        }

        private dados.SERVICO[] GetServicos()
        {
            return new[]
            {
                new dados.SERVICO
                {
                    // One service line per note, built from the discriminação, quantity and unit
                    // value.
                    DESCRICAO = GetDescricaoServico(),
                    QUANTIDADE = GetQuantidade(),
                    VALORUNIT = GetValorUnitario()
                }
            };
        }

        private dados.Identificacao GetIdentificacao()
        {
            // Competence month and year come from the emission date, so a note issued on a given
            // day falls in that day's month.
            return new dados.Identificacao
            {
                ANOCOMP = GetAnoCompetencia(),
                MESCOMP = GetMesCompetencia(),
                INSCRICAO = GetInscricaoMobiliaria(),
                VERSAO = GetVersaoLayout()
            };
        }

        private System.Collections.Generic.Dictionary<string, string> GetMensagensRetorno(string webMethodReturn)
        {
            var mensagens = new System.Collections.Generic.Dictionary<string, string>();

            // On a reply containing INCONSISTENCIA, the text before the first closing ERRO tag, or
            // failing that the first closing NOTA tag, becomes message "01". Any opening tag of
            // that name is stripped from that text. If the closing tag is missing, Remove(-1)
            // throws and GetNFSERetorno's catch takes over. Any other reply is stored as the Xml.
            if (webMethodReturn.Contains("INCONSISTENCIA"))
            {
                if (webMethodReturn.Contains("ERRO"))
                    mensagens.Add("01", webMethodReturn.Remove(webMethodReturn.IndexOf("</ERRO>")).Replace("<ERRO>", ""));
                else if (webMethodReturn.Contains("NOTA"))
                    mensagens.Add("01", webMethodReturn.Remove(webMethodReturn.IndexOf("</NOTA>")).Replace("<NOTA>", ""));
            }
            else
                Xml = webMethodReturn;

            return mensagens;
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // Object initializers run in order, so GetMensagensRetorno may overwrite Xml
                // before the Xml property reads it.
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn.ToString()),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = Xml
                };
            }
            catch
            {
                // On any exception, the raw reply becomes the Xml and no messages or protocol are
                // set.
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString()
                };
            }
        }

        protected override string GetWsdl()
        {
            // Selects the production or homologation endpoint from Ambiente.
            return Ambiente == Ambiente.Producao ? "http://203.0.113.10:8083/issonline/servlet/anfse?wsdl" : "http://203.0.113.11/issonline/servlet/anfse?wsdl";
        }

        protected override void InitializeParameters()
        {
            ServiceName = "Nfse";
            // All three operations share one remote method; the first parameter (1, 2 or 3) tells
            // them apart.
            TrasmitirWebServiceMethodName = "Execute";
            ConsultarWebServiceMethodName = "Execute";
            CancelarWebServiceMethodName = "Execute";
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            // The getters below read only from NFSETransmitir, so it is created when absent and
            // then filled before the parameter array is built.
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();

            //Dados para obter INSCRICAO e temp
            NFSETransmitir.Prestador = dados.Prestador;

            //Dados para realizar o login
            NFSETransmitir.Usuario = dados.Usuario;
            NFSETransmitir.Senha = dados.Senha;

            // Type 2 is cancellation. The credentials must be assigned before GetSenha runs, which
            // is why the assignments come first.
            return new object[] { (sbyte)2, GetUsuario(), GetSenha(), GetXmlCancelamento(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();

            // Storing the protocol lets GetNFSERetorno report it in the return.
            NFSETransmitir.Protocolo = dados.Protocolo;

            //Dados para obter INSCRICAO e temp
            NFSETransmitir.Prestador = dados.Prestador;

            //Dados para realizar o login
            NFSETransmitir.Usuario = dados.Usuario;
            NFSETransmitir.Senha = dados.Senha;

            return GetConsultaNfse(dados.Protocolo);
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // Type 1 is transmission. This method relies on NFSETransmitir already being populated
            // for the note being sent.
            return new object[] { (sbyte)1, GetUsuario(), GetSenha(), GetXmlLoteRps() };
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // An integer reply is taken as the protocol. The note is then queried right away
            // through the query method. The query uses the RPS number as its LOTE, matching the
            // LOTE sent at transmission, and the query's reply replaces the transmit reply.
            var protocolo = GetProtocolo(webMethodReturn.ToString());

            if (!string.IsNullOrEmpty(protocolo))
            {
                NFSETransmitir.Protocolo = protocolo;
                return GetWebService().ExecuteMethod<object>(ConsultarWebServiceMethodName, GetConsultaNfse(NFSETransmitir.Numero));
            }
            return webMethodReturn;
        }
    }
}
