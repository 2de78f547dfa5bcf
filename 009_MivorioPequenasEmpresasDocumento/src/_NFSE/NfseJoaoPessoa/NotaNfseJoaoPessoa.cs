namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoaoPessoa
{
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoaoPessoa.Resources.Class;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
    using Mivorio.PequenasEmpresas.Utils;
    using Mivorio.PequenasEmpresas.Utils.Web;
    using Enums = Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Security.Cryptography.X509Certificates;

    /// <summary>
    /// Classe que representa uma nota do tipo Nfse - Joao Pessoa que herda de Nota
    /// </summary>
    internal sealed class NotaNfseJoaoPessoa : NotaEletronicaServico
    {
        #region Constants
        /// <summary>
        /// Country code sent for the place where the service is rendered; it is fixed for every
        /// invoice, while the taker's own country comes from the address.
        /// </summary>
        internal const string CodigoPais = "1058";
        #endregion Constants

        #region Constructor
        /// <summary>
        /// Construtor da classe.
        /// </summary>
        /// <param name="certificado">Instância de X509Certificate que representa um certificado.</param>
        /// <param name="ambiente">Intância do enum Ambiente.</param>
        public NotaNfseJoaoPessoa(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente) { }
        #endregion Constructor

        #region Getters

        #region Xml

        #region GetXmlConsultarLoteRps

        /// <summary>
        /// Método que retorna o xml com as configurações de consulta de notas em lote.
        /// </summary>
        /// <param name="protocolo">Protocolo da lote de notas a ser consultado.</param>
        /// <returns>Uma string com o xml das configurações para consulta de notas em lote.</returns>
        private String GetXmlConsultarLoteRps(String protocolo)
        {
            return GetXml(new ConsultarLoteRpsEnvio
            {
                // Prestador
                Prestador = GetInformacoesPrestador(),
                // Protocolo
                Protocolo = protocolo
            }, GetResources());
        }

        #endregion GetXmlConsultarLoteRps

        #region GetXmlCancelarNfse

        /// <summary>
        /// Método que retorna o xml com as configurações de cancelamento de Nfse.
        /// </summary>
        /// <param name="dados">Objeto do tipo NFSECancelar que contém as informações da Nfse que será cancelada.</param>
        /// <returns>String com o xml das configurações de cancelamento de Nfse.</returns>
        private String GetXmlCancelarNfse(NFSECancelar dados)
        {
            var result = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        Id = "cancel",
                        CodigoCancelamento = 1,
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                            CpfCnpj = new tcCpfCnpj
                            {
                                Item = dados.Prestador.CPFCNPJ,
                                ItemElementName = (dados.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf)
                            },
                            InscricaoMunicipal = dados.Prestador.IM,
                            Numero = dados.Numero
                        }
                    }
                }
            };

            // Same ordering rule as for sending: the Specified flags must be set before the
            // request is signed.
            SetSpecifiedProperty(result);
            // The signature reference uses the Id "cancel", which must match the Id set on
            // InfPedidoCancelamento above.
            result.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(result.Pedido, result.Pedido.InfPedidoCancelamento.Id, Certificado);
            return GetXml(result, GetResources());
        }

        #endregion GetXmlCancelarNfse

        #region GetCabecalho

        /// <summary>
        /// Método que retorna o xml do cabeçalho da Nfse.
        /// </summary>
        /// <returns>String com o xml das informações de cabeçalho pra enviar as Nfse.</returns>
        private String GetCabecalho()
        {
            // The header version must agree with the version sent in each lot, so both come from
            // GetVersao.
            return @"<cabecalho xmlns=""http://nfse.abase.com.br/nfse.xsd"" versao=""1.00"">"
                       + "<versaoDados>" + GetVersao() + "</versaoDados>"
                     + "</cabecalho>";
        }

        #endregion GetCabecalho

        #region GetXmlRpsEnvio

        /// <summary>
        /// Método que retorna o xml para enviar uma nota Nfse para João Pessoa.
        /// </summary>
        /// <returns>String com o xml da nota.</returns>
        private String GetXmlRpsEnvio()
        {
            var result = new EnviarLoteRpsEnvio
            {
                LoteRps = GetLoteRps()
            };

            // Specified flags are set before signing so the signed content matches the serialized
            // XML; setting them afterwards would change the output and break the signatures.
            SetSpecifiedProperty(result);

            // The RPS must be signed before the lot: the lot signature covers the whole lot
            // element, including the RPS signature just added, so reversing the order would
            // invalidate it.
            result.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(result.LoteRps.ListaRps[0], result.LoteRps.ListaRps[0].InfDeclaracaoPrestacaoServico.Id, Certificado);
            // The lot signature references the Id "lote" assigned in GetLoteRps.
            result.Signature = XmlUtils.GetSignature<SignatureType>(result, result.LoteRps.Id, Certificado);

            // The signed XML is kept in Xml so it can be returned in NFSERetorno when the reply
            // carries no error list.
            Xml = GetXml(result, GetResources());

            return Xml;
        }

        #endregion GetXmlRpsEnvio

        #region GetResources

        /// <summary>
        /// Método que retorna um array de string com as estrututas de xml usadas para gerar a nota fiscal.
        /// </summary>
        /// <returns>Array de string com as estruturas para xml da Nota Fiscal.</returns>
        private string[] GetResources()
        {
            // The schema set holds both the invoice schema and the signature schema, since the
            // signed documents contain elements from both.
            return new string[] { Properties.Resources.nfse_JoaoPessoa, Properties.Resources.JoaoPessoa_xmldsig_core };
        }

        #endregion GetResources

        #endregion Xml

        #region GetVersao

        /// <summary>
        /// Método que retorna o a versão do webservice.
        /// </summary>
        /// <returns>String com a versão do webservice.</returns>
        private String GetVersao()
        {
            // This value is used both in the header and as the lot's versao attribute.
            return "2.02";
        }

        #endregion GetVersao

        #region GetSerieRps

        /// <summary>
        /// Método que retorna a série da RPS.
        /// </summary>
        /// <returns>String com a série da RPS.</returns>
        private String GetSerieRps()
        {
            return NFSETransmitir.Serie;
        }

        #endregion GetSerieRps

        #region GetItemListaServico

        /// <summary>
        /// Método que retorna o item de listaservico referente ao serviço.
        /// </summary>
        /// <returns>String com o item de listaservico referente ao serviço.</returns>
        private String GetItemListaServico()
        {
            // Dots are removed from the service list item, e.g. "14.01" becomes "1401".
            return NFSETransmitir.Servico.ItemListaServico.Replace(".", string.Empty);
        }

        #endregion GetItemListaServico

        #region GetDiscriminacaoServico

        /// <summary>
        /// Método que resorna a discriminação do serviço.
        /// </summary>
        /// <returns>String com a discriminação do serviço.</returns>
        private String GetDiscriminacaoServico()
        {
            return NFSETransmitir.Servico.Discriminacao;
        }

        #endregion GetDiscriminacaoServico

        #region GetCodigoTributacaoMunicipio

        /// <summary>
        /// Método que retorna o código de tributação de municipio.
        /// </summary>
        /// <returns>String com o código de tributação de municipio.</returns>
        private String GetCodigoTributacaoMunicipio()
        {
            return NFSETransmitir.Servico.CodigoTributacaoMunicipio;
        }

        #endregion GetCodigoTributacaoMunicipio

        #region GetInscricaoMunicipalPrestador

        /// <summary>
        /// Método que retorna a inscrição municipal do prestador.
        /// </summary>
        /// <returns>String com a inscrição municipal do prestador.</returns>
        private String GetInscricaoMunicipalPrestador()
        {
            // Separators are stripped so the registration goes out as plain characters, e.g.
            // "12.345-6" becomes "123456"; a null IM throws here.
            return NFSETransmitir.Prestador.IM.Replace("-", "").Replace(".", "").Replace("/", "").Replace(",", "");
        }

        #endregion GetInscricaoMunicipalPrestador

        #region GetRazaoSocialTomador

        /// <summary>
        /// Método que retorna a razão social do tomador.
        /// </summary>
        /// <returns>String com a razão social do tomador.</returns>
        private String GetRazaoSocialTomador()
        {
            return NFSETransmitir.Tomador.RazaoSocial;
        }

        #endregion GetRazaoSocialTomador

        #region GetNumeroEnderecoTomador

        /// <summary>
        /// Método que retorna o número do endereço do tomador.
        /// </summary>
        /// <returns>String com o número do endereço do tomador.</returns>
        private String GetNumeroEnderecoTomador()
        {
            return NFSETransmitir.Tomador.Endereco.Numero;
        }

        #endregion GetNumeroEnderecoTomador

        #region GetLogradouroTomador

        /// <summary>
        /// Método que retorna a string do logradouro do tomador.
        /// </summary>
        /// <returns>String com o logradouro do tomador.</returns>
        private String GetLogradouroTomador()
        {
            return NFSETransmitir.Tomador.Endereco.Logradouro;
        }

        #endregion GetLogradouroTomador

        #region GetEstadoTomador

        /// <summary>
        /// Método que retorna o estado do tomador.
        /// </summary>
        /// <returns>String com o estado do tomador.</returns>
        private String GetEstadoTomador()
        {
            return NFSETransmitir.Tomador.Endereco.UF;
        }

        #endregion GetEstadoTomador

        #region GetComplementoEnderecoTomador

        /// <summary>
        /// Método que retorna o complemento do endereço do tomador.
        /// </summary>
        /// <returns>String com o complemento do endereço do tomador.</returns>
        private String GetComplementoEnderecoTomador()
        {
            return NFSETransmitir.Tomador.Endereco.Complemento;
        }

        #endregion GetComplementoEnderecoTomador

        #region GetCodigoPaisTomador

        /// <summary>
        /// Método que retorna o código do país do tomador.
        /// </summary>
        /// <returns>String com o código do país do tomador.</returns>
        private String GetCodigoPaisTomador()
        {
            return NFSETransmitir.Tomador.Endereco.CodigoPais.ToString();
        }

        #endregion GetCodigoPaisTomador

        #region GetInscricaoMunicipalTomador

        /// <summary>
        /// Método que retorna a IM do tomador.
        /// </summary>
        /// <returns>String com a IM do tomador.</returns>
        private String GetInscricaoMunicipalTomador()
        {
            // A taker without a municipal registration yields null, so that element is left out
            // rather than sent empty.
            return NFSETransmitir.Tomador.IM?.GetNumber();
        }

        #endregion GetInscricaoMunicipalTomador

        #region GetCepTomador

        /// <summary>
        /// Método que retorna o cep do tomador.
        /// </summary>
        /// <returns>String com o cep do tomador.</returns>
        private String GetCepTomador()
        {
            return NFSETransmitir.Tomador.Endereco.CEP.ToString();
        }

        #endregion GetCepTomador

        #region GetBairroTomador

        /// <summary>
        /// Método que retorna o bairro do tomador.
        /// </summary>
        /// <returns>String com o bairro do tomador.</returns>
        private String GetBairroTomador()
        {
            return NFSETransmitir.Tomador.Endereco.Bairro;
        }

        #endregion GetBairroTomador

        #region GetTelefoneTomador

        /// <summary>
        /// Método que retorna o telefone do tomador.
        /// </summary>
        /// <returns>String com o telefone do tomador.</returns>
        private String GetTelefoneTomador()
        {
            return NFSETransmitir.Tomador.Telefone;
        }

        #endregion GetTelefoneTomador

        #region GetEmailTomador

        /// <summary>
        /// Método que retorna o email do tomador.
        /// </summary>
        /// <returns>String com o email do tomador.</returns>
        private String GetEmailTomador()
        {
            return NFSETransmitir.Tomador.Email;
        }

        #endregion GetEmailTomador

        #region GetNumeroLote

        /// <summary>
        /// Método que retorna o número do lote de Nfse.
        /// </summary>
        /// <returns>String com o número do lote de Nfse.</returns>
        private String GetNumeroLote()
        {
            return NFSETransmitir.Numero;
        }

        #endregion GetNumeroLote

        #region GetNumeroProcesso

        /// <summary>
        /// Método que retorna o número do processo de emissão do lote de Nfse.
        /// </summary>
        /// <returns>String com o número do processo de emissão do lote de Nfse.</returns>
        private String GetNumeroProcesso()
        {
            return NFSETransmitir.Servico.NumeroProcesso;
        }

        #endregion GetNumeroProcesso

        #region GetProtocoloRps

        /// <summary>
        /// Método que retorna o protocolo da RPS.
        /// </summary>
        /// <param name="webMethodReturn">Objeto que representa o web method retorn.</param>
        /// <returns>String com o protocolo da RPS.</returns>
        private String GetProtocoloRps(object webMethodReturn)
        {
            try
            {
                // When the reply is null, the protocol already held on NFSETransmitir is returned
                // as is, which can be a value left from an earlier call.
                if (webMethodReturn != null)
                    NFSETransmitir.Protocolo = XDocumentUtils.ToXDocument(webMethodReturn).GetNodeValue(XDocumentUtils.ToXPathElement("Protocolo", false));
                return NFSETransmitir.Protocolo;
            }
            catch
            {
                // Any parse failure is rethrown with the raw reply as its message so the service's
                // text reaches the caller; if the reply itself were null this line would not be
                // reached, because the null check skips parsing.
                throw new Exception(webMethodReturn.ToString());
            }
        }

        #endregion GetProtocoloRps

        #region GetQuantidadeRps

        /// <summary>
        /// Método que retorna a quantidade de RPS.
        /// </summary>
        /// <returns>Inteiro com a quantidade de RPS.</returns>
        private Int32 GetQuantidadeRps()
        {
            return NFSETransmitir.Servico.Quantidade;
        }

        #endregion GetQuantidadeRps

        #region GetCodigoMunicipioIncidencia

        /// <summary>
        /// Método que retorna o código do município de incidência.
        /// </summary>
        /// <returns>Inteiro com o código do município de incidência.</returns>
        private Int32 GetCodigoMunicipioIncidencia()
        {
            // For services taxed outside the city the tax is due where the taker is located; in
            // every other case it is due in the provider's city.
            if (NFSETransmitir.NaturezaOperacao == Enums.NaturezaOperacao.TributacaoForaMunicipio)
                return NFSETransmitir.Tomador.Endereco.CodigoMunicipio;

            return NFSETransmitir.Prestador.CodigoMunicipio;
        }

        #endregion GetCodigoMunicipioIncidencia

        #region GetCodigoMunicipioTomador

        /// <summary>
        /// Método que retorna o código do município do tomador.
        /// </summary>
        /// <returns>Inteiro com o código do município do tomador.</returns>
        private Int32 GetCodigoMunicipioTomador()
        {
            return NFSETransmitir.Tomador.Endereco.CodigoMunicipio;
        }

        #endregion GetCodigoMunicipioTomador

        #region GetCodigoMunicipioPrestacaoServico

        /// <summary>
        /// Método que retorna o código do município de prestação de serviço.
        /// </summary>
        /// <returns>Inteiro com o código do município de prestação de serviço.</returns>
        private Int32 GetCodigoMunicipioPrestacaoServico()
        {
            return NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico;
        }

        #endregion GetCodigoMunicipioPrestacaoServico

        #region GetCodigoCnae

        /// <summary>
        /// Método que retorna o código CNAE.
        /// </summary>
        /// <returns>Inteiro com o código CNAE.</returns>
        private Int32 GetCodigoCnae()
        {
            return NFSETransmitir.Servico.CodigoCnae;
        }

        #endregion GetCodigoCnae

        #region => Getters Decimal <=

        #region GetValorRetencoes

        /// <summary>
        /// Método que retorna o valor de retenções.
        /// </summary>
        /// <returns>Decimal com o valor de retenções.</returns>
        private Decimal GetValorRetencoes()
        {
            return NFSETransmitir.Servico.OutrasRetencoes;
        }

        #endregion GetValorRetencoes

        #region GetValorDeducoes

        /// <summary>
        /// Método que retorna o valor de deduções.
        /// </summary>
        /// <returns>Decimal com o valor de deduções.</returns>
        private Decimal GetValorDeducoes()
        {
            return NFSETransmitir.Servico.ValorDeducoes;
        }

        #endregion GetValorDeducoes

        #region GetValorServicos

        /// <summary>
        /// Método que retorna o valor de serviços.
        /// </summary>
        /// <returns>Decimal com o valor de serviços.</returns>
        private Decimal GetValorServicos()
        {
            return NFSETransmitir.Servico.ValorServico;
        }

        #endregion GetValorServicos

        #region GetAliquota

        /// <summary>
        /// Método que retorna a aliquota da Nfse.
        /// </summary>
        /// <returns>Decimal com a aliquota da Nfse.</returns>
        private Decimal GetAliquota()
        {
            // Rates below 1 are taken as fractions and turned into percentages with two decimals,
            // e.g. 0.05 becomes 5.00 and 0.0275 becomes 2.75; a rate of 1 or more is sent
            // unchanged, so 1 means 1 percent, not 100.
            return NFSETransmitir.Servico.Aliquota < 1 ? Math.Round(NFSETransmitir.Servico.Aliquota * 100, 2) : NFSETransmitir.Servico.Aliquota;
        }

        #endregion GetAliquota

        #region GetValorCofins

        /// <summary>
        /// Método que retorna o valor referente ao Cofins.
        /// </summary>
        /// <returns>Decimal com o valor referente a Cofins.</returns>
        private Decimal GetValorCofins()
        {
            return NFSETransmitir.Servico.ValorCofins;
        }

        #endregion GetValorCofins

        #region GetValorCsll

        /// <summary>
        /// Método que retorna o valor referente ao Csll.
        /// </summary>
        /// <returns>Decimal com o valor referente a csll.</returns>
        private Decimal GetValorCsll()
        {
            return NFSETransmitir.Servico.ValorCsll;
        }

        #endregion GetValorCsll

        #region GetValorInss

        /// <summary>
        /// Método que retorna o valor referente ao Inss.
        /// </summary>
        /// <returns>Decimal com o valor referente a Inss.</returns>
        private Decimal GetValorInss()
        {
            return NFSETransmitir.Servico.ValorInss;
        }

        #endregion GetValorInss

        #region GetValorIr

        /// <summary>
        /// Método que retorna o valor referente ao Ir.
        /// </summary>
        /// <returns>Decimal com o valor referente a Ir.</returns>
        private Decimal GetValorIr()
        {
            return NFSETransmitir.Servico.ValorIr;
        }

        #endregion GetValorIr

        #region GetValorIss

        /// <summary>
        /// Método que retorna o valor referente ao Iss.
        /// </summary>
        /// <returns>Decimal com o valor referente ao Iss.</returns>
        private Decimal GetValorIss()
        {
            return NFSETransmitir.Servico.ValorIss;
        }

        #endregion GetValorIss

        #region GetValorPis

        /// <summary>
        /// Método que retorna o valor referente ao Pis.
        /// </summary>
        /// <returns>Decimal com o valor referente ao Pis.</returns>
        private Decimal GetValorPis()
        {
            return NFSETransmitir.Servico.ValorPis;
        }

        #endregion GetValorPis

        #endregion => Getters Decimal <=

        #region => Getters Enum <=

        #region IsIssRetido

        /// <summary>
        /// Método que verifica se o Iss foi retido.
        /// </summary>
        /// <returns>Valor com a informação se foi retido Iss.</returns>
        private Enums.Confirmacao IsIssRetido()
        {
            return NFSETransmitir.Servico.IssRetido;
        }

        #endregion IsIssRetido

        #region GetStatusRps

        /// <summary>
        /// Método que retorna o status de uma RPS.
        /// </summary>
        /// <returns>Sbyte com o valor  do status da RPS..</returns>
        private SByte GetStatusRps()
        {
            return (SByte)NFSETransmitir.Status;
        }

        #endregion GetStatusRps

        #region IsOptanteSimplesNacional

        /// <summary>
        /// Método que verifica se o prestador faz parte do regime Simples Nacional.
        /// </summary>
        /// <returns>Sbyte com a informação se o prestador faz parte do regime Simples Nacional.</returns>
        private SByte IsOptanteSimplesNacional()
        {
            return (sbyte)NFSETransmitir.OptanteSimplesNacional;
        }

        #endregion IsOptanteSimplesNacional

        #region IsIncentivoFiscal

        /// <summary>
        /// Método que verifica se o prestador faz parte do incentivo fiscal.
        /// </summary>
        /// <returns>Sbyte com a informação se o prestador faz parte do incentivo fiscal.</returns>
        private SByte IsIncentivoFiscal()
        {
            return (sbyte)NFSETransmitir.IncentivoFiscal;
        }

        #endregion IsIncentivoFiscal

        #region IsRegimeEspecialTributacao

        /// <summary>
        /// Método que verifica se o tomador está em regime de tributação especial.
        /// </summary>
        /// <returns>Sbyte com a informação se o tomador está em regime de tributação especial.</returns>
        private SByte IsRegimeEspecialTributacao()
        {
            return (sbyte)NFSETransmitir.RegimeEspecialTributacao;
        }

        #endregion IsRegimeEspecialTributacao

        #region GetExigibilidadeISS

        /// <summary>
        /// Método que retorna o ISS de exigibilidade.
        /// </summary>
        /// <returns>Sbyte com o valor de ISS de exigiblidade.</returns>
        private SByte GetExigibilidadeISS()
        {
            return (sbyte)NFSETransmitir.Servico.ExigibilidadeIss;
        }

        #endregion GetExigibilidadeISS

        #endregion => Getters Enum <=

        #region GetLoteRps

        /// <summary>
        /// Método que retorna um objeto do tipo tcLoteRps.
        /// </summary>
        /// <returns>Objeto de parâmetro limitados de lote com as informações da Nfse a esta classe.</returns>
        private tcLoteRps GetLoteRps()
        {
            return new tcLoteRps
            {
                //#######################################################################
                //# Lote de RPS
                //#######################################################################
                Id = "lote",
                versao = GetVersao(),
                QuantidadeRps = GetQuantidadeRps(),
                NumeroLote = GetNumeroLote(),
                CpfCnpj = GetCpfCnpjPrestador(),
                InscricaoMunicipal = GetInscricaoMunicipalPrestador(),
                ListaRps = GetRps(),
            };
        }

        #endregion GetLoteRps

        #region GetRps

        /// <summary>
        /// Método que retorna a lista de RPS.
        /// </summary>
        /// <returns>Array de objeto de declaração de prestação de serviço com as informações da Nfse a esta classe.</returns>
        private tcDeclaracaoPrestacaoServico[] GetRps()
        {
            // Only one RPS is ever built per lot, which is why the signing code addresses
            // ListaRps[0] directly.
            return new tcDeclaracaoPrestacaoServico[]
            {
                new tcDeclaracaoPrestacaoServico
                {
                    InfDeclaracaoPrestacaoServico = GetInformacoesPrestacaoServico()
                }
            };
        }

        #region GetInformacoesPrestacaoServico

        /// <summary>
        /// Método que retorna um objeto do tipo tcInfDeclaracaoPrestacaoServico.
        /// </summary>
        /// <returns>Objeto de informações de prestação de serviço com as informações de RPS, informações do serviço e informações do prestador e do tomador da Nfse.</returns>
        private tcInfDeclaracaoPrestacaoServico GetInformacoesPrestacaoServico()
        {
            return new tcInfDeclaracaoPrestacaoServico
            {
                Id = "declaracao" + GetNumeroLote() + GetSerieRps(),
                Rps = GetDetalheRps(),
                OptanteSimplesNacional = IsOptanteSimplesNacional(),
                IncentivoFiscal = IsIncentivoFiscal(),
                RegimeEspecialTributacao = IsRegimeEspecialTributacao(),
                Servico = GetInformacoesServico(),
                Prestador = GetInformacoesPrestador(), 
                Tomador = GetInformacoesTomador(), 
                Competencia = GetDataEmissaoRps(),
            };
        }

        #region GetDetalheRps

        /// <summary>
        /// Método que retorna um objeto do tipo tcInfRps.
        /// </summary>
        /// <returns>Objeto de parâmetros limitados para RPS.</returns>
        private tcInfRps GetDetalheRps()
        {
            return new tcInfRps
            {
                Id = "rps" + GetNumeroLote() + GetSerieRps(),
                IdentificacaoRps = GetIdentificacaoRps(),
                Status = GetStatusRps(),
                DataEmissao = GetDataEmissaoRps(),
            };
        }

        #region GetIdentificacaoRps

        /// <summary>
        /// Método que retorna a identificação da RPS.
        /// </summary>
        /// <returns>Objeto de tipo tcIdentificacaoRps que contém as informações da RPS.</returns>
        private tcIdentificacaoRps GetIdentificacaoRps()
        {
            return new tcIdentificacaoRps
            {
                Numero = GetNumeroLote(),
                Serie = GetSerieRps(),
                Tipo = 1,
            };
        }

        #endregion GetIdentificacaoRps

        #region GetDataEmissaoRps

        /// <summary>
        /// Método que retorna a data de emissão da Nfse.
        /// </summary>
        /// <returns>Instância de DateTime que contém a informação da data de emissão.</returns>
        private DateTime GetDataEmissaoRps()
        {
            // The time of day is dropped so both the issue date and the competence period are sent
            // as plain dates.
            return new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day);
        }

        #endregion GetDataEmissaoRps

        #endregion GetDetalheRps

        #region GetInformacoesServico

        /// <summary>
        /// Método que retorna um objeto do tipo tcDadosServico.
        /// </summary>
        /// <returns>Objeto de parâmetro limitados de serviço com as informações das Nfse a esta classe.</returns>
        private tcDadosServico GetInformacoesServico()
        {
            var result = new tcDadosServico
            {
                CodigoMunicipio = GetCodigoMunicipioPrestacaoServico(),
                CodigoCnae = GetCodigoCnae(),
                Discriminacao = GetDiscriminacaoServico(),
                ItemListaServico = GetItemListaServico(),
                CodigoTributacaoMunicipio = GetCodigoTributacaoMunicipio(),
                Valores = GetValoresServico(),
                IssRetido = (SByte)IsIssRetido(),
                ExigibilidadeISS = GetExigibilidadeISS(),
                NumeroProcesso = GetNumeroProcesso(),
                CodigoPais = CodigoPais,
                MunicipioIncidencia = GetCodigoMunicipioIncidencia()
            };
            
            // ResponsavelRetencao is only set when ISS is withheld; otherwise it stays at its
            // default and is left to SetSpecifiedProperty whether it is written out.
            if (IsIssRetido() == Enums.Confirmacao.Sim)
            {
                result.ResponsavelRetencao = 1;

            }

            return result;
        }

        #region GetValoresServico

        /// <summary>
        /// Método que retorn um objeto de tipo tcValoresDeclaracaoServico.
        /// </summary>
        /// <returns>Objeto de valores dos serviços com as informações de valores do serviço para Nfse.</returns>
        private tcValoresDeclaracaoServico GetValoresServico()
        {
            return new tcValoresDeclaracaoServico
            {
                ValorServicos = GetValorServicos(),
                ValorDeducoes = GetValorDeducoes(),
                ValorPis = GetValorPis(),
                ValorCofins = GetValorCofins(),
                ValorIss = GetValorIss(),
                ValorIr = GetValorIr(),
                ValorCsll = GetValorCsll(),
                ValorInss = GetValorInss(),
                Aliquota = GetAliquota()
            };
        }

        #endregion GetValoresServico

        #endregion GetInformacoesServico

        #region GetInformacoesPrestador

        /// <summary>
        /// Método que retorna um objeto do tipo tcIdentificacaoPrestador.
        /// </summary>
        /// <returns>Objeto de identificação do prestador que contém as informações do prestador de serviço da Nfse.</returns>
        private tcIdentificacaoPrestador GetInformacoesPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                CpfCnpj = GetCpfCnpjPrestador(),
                InscricaoMunicipal = GetInscricaoMunicipalPrestador()
            };
        }

        #region GetCpfCnpjPrestador

        /// <summary>
        /// Método que retorna o CNPJ do prestador.
        /// </summary>
        /// <returns>Objeto de cpf cnpj que contém a inforlação do CPFCNPJ do prestador.</returns>
        private tcCpfCnpj GetCpfCnpjPrestador()
        {
            return new tcCpfCnpj
            {
                Item = NFSETransmitir.Prestador.CPFCNPJ,
                ItemElementName = (NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf)
            };
        }

        #endregion GetCpfCnpjPrestador

        #endregion GetInformacoesPrestador

        #region GetInformacoesTomador

        /// <summary>
        /// Método que retorna um objeto do tipo tcDadosTomador.
        /// </summary>
        /// <returns>Objeto que contém as informações limitadas do tomador da Nfse.</returns>
        private tcDadosTomador GetInformacoesTomador()
        {
            return new tcDadosTomador
            {
                Contato = GetContatoTomador(),
                Endereco = GetEnderecoTomador(),
                IdentificacaoTomador = GetIdentificacaoTomador(),
                RazaoSocial = GetRazaoSocialTomador()
            };
        }

        #region GetIdentificacaoTomador

        /// <summary>
        /// Método que retorna um objeto de tpo tcIdentificacaoTomador.
        /// </summary>
        /// <returns>Objeto que contém as informações de identificação do tomador da Nfse com IM e CPF/CNPJ.</returns>
        private tcIdentificacaoTomador GetIdentificacaoTomador()
        {
            return new tcIdentificacaoTomador
            {
                CpfCnpj = GetCpfCnpjTomador(),
                InscricaoMunicipal = GetInscricaoMunicipalTomador()
            };
        }

        #region GetCpfCnpjTomador

        /// <summary>
        /// Método que retorna o valor de CPF/CNPJ do tomador.
        /// </summary>
        /// <returns>Objeto que retorna a informação de CPF/CNPJ do tomador.</returns>
        private tcCpfCnpj GetCpfCnpjTomador()
        {
            return new tcCpfCnpj
            {
                Item = NFSETransmitir.Tomador.CPFCNPJ,
                ItemElementName = (NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf)
            };
        }

        #endregion GetCpfCnpjTomador

        #endregion GetIdentificacaoTomador

        #region GetEnderecoTomador

        /// <summary>
        /// Método que retorna o endereço do tomador da Nfse.
        /// </summary>
        /// <returns>Objeto que contém as informações de Logradouro, Número, Complemento, Bairro, Município, Estado, País e CEP do tomador da Nfse.</returns>
        private tcEndereco GetEnderecoTomador()
        {
            return new tcEndereco
            {
                Bairro = GetBairroTomador(),
                Cep = GetCepTomador(),
                CodigoMunicipio = GetCodigoMunicipioTomador(),
                CodigoPais = GetCodigoPaisTomador(),
                Complemento = GetComplementoEnderecoTomador(),
                Uf = GetEstadoTomador(),
                Endereco = GetLogradouroTomador(),
                Numero = GetNumeroEnderecoTomador()
            };
        }

        #endregion GetEnderecoTomador

        #region GetContatoTomador

        /// <summary>
        /// Método que retorna o contato do tomador da Nfse.
        /// </summary>
        /// <returns>Objeto que contém as informações de E-mail e telefone de contato do tomador.</returns>
        private tcContato GetContatoTomador()
        {
            return new tcContato
            {
                Email = GetEmailTomador(),
                Telefone = GetTelefoneTomador()
            };
        }

        #endregion GetContatoTomador

        #endregion GetInformacoesTomador

        #endregion GetInformacoesPrestacaoServico

        #endregion GetRps

        #region GetMensagensRetorno

        /// <summary>
        /// Método que retorna uma lista de mensagens de retorno.
        /// </summary>
        /// <param name="webMethodReturn">WebMethod que deseja pegar as mensagens.</param>
        /// <returns>Lista de mensagens de retorno.</returns>
        private Dictionary<String, String> GetMensagensRetorno(object webMethodReturn)
        {
            var result = new Dictionary<string, string>();

            var itens = GetItens(webMethodReturn.ToString());

            // Only an error list yields entries; any other item (such as a successful lot) leaves
            // the dictionary empty and keeps the raw reply in Xml for the caller.
            if (itens is ListaMensagemRetorno)
            {
                // Codigo is used as the dictionary key, so two messages with the same code make
                // Add throw, and GetNFSERetorno then falls back to returning only the raw XML.
                foreach (var mensagem in (itens as ListaMensagemRetorno).MensagemRetorno.ToList())
                    result.Add(mensagem.Codigo, string.Format("{0} - Correção: {1}", mensagem.Mensagem, mensagem.Correcao));
            }
            else
                Xml = webMethodReturn.ToString();

            return result;
        }

        #region GetItens

        /// <summary>
        /// Método que retorna os itens de consulta do lote ou das mensagens de erro.
        /// </summary>
        /// <param name="xmlReturn">Retorno de sucesso ou falha no envio da Nfse.</param>
        /// <returns>Objeto do resultado do xml de resposta.</returns>
        private object GetItens(string xmlReturn)
        {
            // The reply type is chosen by looking for the root element name in the raw text, so
            // the order matters: a cancellation reply is assumed whenever neither consult nor send
            // names appear.
            if (xmlReturn.Contains("ConsultarLoteRpsResposta"))
                return XmlUtils.Deserializar<ConsultarLoteRpsResposta>(xmlReturn).Item;
            else if (xmlReturn.Contains("EnviarLoteRpsResposta"))
                return XmlUtils.Deserializar<EnviarLoteRpsResposta>(xmlReturn).Items[0];
            else
                return XmlUtils.Deserializar<CancelarNfseResposta>(xmlReturn).Item;
        }

        #endregion GetItens

        #endregion GetMensagensRetorno

        #region AguardarProcessamentoLote

        /// <summary>
        /// Aguarda o processamento do lote
        /// </summary>
        /// <param name="protocolo">Protocolo</param>
        private void AguardarProcessamentoLote(String protocolo)
        {
            var tentativas = 0;
            ConsultarLoteRpsResposta retorno = null;
            var waiting = false;

            do
            {
                // Each pass creates a fresh web service client and rebuilds the query XML, so a
                // change to the header or the provider data between attempts is picked up on the
                // next query.
                retorno = ThreadUtils.WaitAndExecute(() =>
                {
                    return XmlUtils.Deserializar<ConsultarLoteRpsResposta>(GetWebService().ExecuteMethod<string>(ConsultarWebServiceMethodName, new object[] { GetCabecalho(), GetXmlConsultarLoteRps(protocolo) }));
                }, tentativas == 0 ? 0 : 12000);

                tentativas++;
                // Polls until Situacao reaches 3 or five attempts have run, whichever comes first;
                // after the fifth query the loop ends even if the batch is still pending, and the
                // caller then queries once more regardless.
                waiting = (retorno.Situacao < 3 && tentativas < 5);
            } while (waiting);
        }

        #endregion AguardarProcessamentoLote

        #endregion Getters

        #region Outhers Methods

        #region GetNFSERetorno

        /// <summary>
        /// Método que retorna as informações de sucesso ou falha do envio de Nfse.
        /// </summary>
        /// <param name="webMethodReturn">WebMethod para retorno de informações.</param>
        /// <returns>Resultado com as informações do envio da Nfse.</returns>
        /// <seealso cref="NFSERetorno"/>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            // Any failure while reading the messages is swallowed here and replaced with a result
            // that carries only the raw reply, with no messages and no protocol.
            try
            {
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = this.Xml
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

        #endregion GetNFSERetorno

        #region GetReturnTrasmitir

        /// <summary>
        /// Abstract - Retorna o objeto de Retorno da Transmissão
        /// </summary>
        /// <param name="webMethodReturn">Web method retorn.</param>
        /// <returns>Retorno da consulta do lote ou o próprio retorno do web method quando não há protocolo.</returns>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // GetProtocoloRps stores the protocol on NFSETransmitir as a side effect, and
            // GetNFSERetorno later reads it from there.
            var protocolo = GetProtocoloRps(webMethodReturn);

            // A null or empty protocol means the service did not accept the batch, so its raw
            // reply (usually an error list) is handed on unchanged instead of being polled.
            if (!String.IsNullOrEmpty(protocolo))
            {
                AguardarProcessamentoLote(protocolo);
                // The final query is sent after the waiting loop, even if the loop gave up at five
                // attempts, so the returned result may still describe an unfinished batch.
                return GetWebService().ExecuteMethod<object>(ConsultarWebServiceMethodName, new object[] { GetCabecalho(), GetXmlConsultarLoteRps(protocolo) });
            }
            else
                return webMethodReturn;
        }

        #endregion GetReturnTrasmitir

        #region GetWebMethodParamsCancelar

        /// <summary>
        /// Abstract - Retorna objeto WebMethodParams para o Cancelamento da Nfse.
        /// </summary>
        /// <param name="dados">Dados com a informação do prestador e da nota.</param>
        /// <returns>objeto WebMethodParams para o Cancelamento da Nfse.</returns>
        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetCabecalho(), GetXmlCancelarNfse(dados) };
        }

        #endregion GetWebMethodParamsCancelar

        #region GetWebMethodParamsConsultar

        /// <summary>
        /// Método que retorna um objeto de parâmetros limitados do método de consulta.
        /// </summary>
        /// <param name="dados">Parâmetro que possui a informação do protocolo e do prestador das notas a serem consultadas.</param>
        /// <returns>Objeto de parâmetros limitados para consulta de notas.</returns>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();
            // A query without a prior send gets a new NFSETransmitir holding just the protocol and
            // provider, enough for GetInformacoesPrestador and for the protocol in the result.
            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            return new object[] { GetCabecalho(), GetXmlConsultarLoteRps(NFSETransmitir.Protocolo) };
        }

        #endregion GetWebMethodParamsConsultar

        #region GetWebMethodParamsTransmitir

        /// <summary>
        /// Abstract - Retorna objeto WebMethodParams para a Transmissão da Nfse.
        /// </summary>
        /// <returns>objeto WebMethodParams para a Transmissão da Nfse.</returns>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetCabecalho(), GetXmlRpsEnvio() };
        }

        #endregion GetWebMethodParamsTransmitir

        #region GetWsdl

        /// <summary>
        /// Método que retorna o Wsdl devido ao ambiente.
        /// </summary>
        /// <returns>URL do webservice relacionada ao ambiente.</returns>
        protected override String GetWsdl()
        {
            // Production and test services are chosen only from Ambiente; any value other than
            // Producao goes to the test service.
            return Ambiente == Ambiente.Producao
                       ? "https://sispmjp.joaopessoa.pb.gov.br:8443/sispmjp/NfseWSService?wsdl"
                       : "https://nfsehomolog.joaopessoa.pb.gov.br:8443/sispmjp/NfseWSService?wsdl";
        }

        #endregion GetWsdl

        #region InitializeParameters

        /// <summary>
        /// Abstract - Inicializar parâmetros.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "NfseWSService";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        #endregion InitializeParameters

        #endregion Outhers Methods
    }
}
