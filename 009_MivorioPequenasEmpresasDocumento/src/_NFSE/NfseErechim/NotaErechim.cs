/*
 * Builds the ABRASF-style XML requests for the Erechim NFS-e web service and reads its replies.
 * The three GetWebMethodParams overrides each return a fixed header plus a request body.
 * Transmission builds a signed one-RPS lot from the inherited NFSETransmitir. Cancellation signs a
 * single request. Consultation queries a number range of width one and is not signed. Replies go
 * through GetNFSERetorno, which calls ObterMensagensRetorno, which in turn relies on ObterItens to
 * pick the response type. Error lists become messages keyed by code, and other recognised replies
 * are stored in Xml.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim
{
    /// <summary>
    /// Relies on the inherited Certificado, Ambiente and NFSETransmitir, so NFSETransmitir must be
    /// filled before the transmission parameters are built.
    /// </summary>
    sealed class NotaErechim : NotaEletronicaServico
    {
        public NotaErechim(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente) { }

        #region Métodos Privados

        /// <summary>
        /// The lot number and its Id both come from NFSETransmitir.Numero, so number 15 gives Id
        /// "Lote_15". A document longer than 11 characters is tagged Cnpj and anything shorter is
        /// tagged Cpf, so a 14-digit number becomes Cnpj and an 11-digit one becomes Cpf.
        /// </summary>
        private string ObterXmlEnviarLoteRpsEnvio()
        {
            var enviarLoteRpsSincronoEnvio = new EnviarLoteRpsSincronoEnvio
            {
                LoteRps = new tcLoteRps
                {
                    Id = "Lote_" + NFSETransmitir.Numero,
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Numero,
                    CpfCnpj = new tcCpfCnpj { Item = NFSETransmitir.Prestador.CPFCNPJ, ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf },
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = ObterListaRps()
                }
            };

            // Runs before GetSignature because the signature covers the serialized lot, and flags
            // changed after signing would alter the signed content.
            SetSpecifiedProperty(enviarLoteRpsSincronoEnvio);

            // The signature references LoteRps.Id, which is why the Id is assigned in the
            // initializer before this call.
            enviarLoteRpsSincronoEnvio.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsSincronoEnvio, enviarLoteRpsSincronoEnvio.LoteRps.Id, Certificado);
            return GetXml(enviarLoteRpsSincronoEnvio);
        }

        /// <summary>
        /// A constant header, rebuilt for each call and identical for transmit, cancel and consult.
        /// </summary>
        private string GerarCabecalho() => new StringBuilder()
                               .Append("<cabecalho xmlns=\"http://www.abrasf.org.br/nfse.xsd\" versao=\"0.01\">")
                               .Append("<versaoDados>2.01</versaoDados>")
                               .Append("</cabecalho>")
                               .ToString();

        /// <summary>
        /// Holds exactly one declaration, which matches QuantidadeRps = 1 in the lot.
        /// </summary>
        private tcDeclaracaoPrestacaoServico[] ObterListaRps() => new[] {
                new tcDeclaracaoPrestacaoServico {
                    // DataEmissao and Competencia are rebuilt from their components, which drops
                    // fractions of a second and leaves Kind unspecified. For example, 10:15:30.750
                    // becomes 10:15:30.
                    InfDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico{
                        Id = NFSETransmitir.Numero,
                        Rpi = new tcInfRpi {
                            IdentificacaoRpi = new tcIdentificacaoRpi{Numero = NFSETransmitir.Numero, Serie = NFSETransmitir.Serie, Tipo = 1},
                            Status = (sbyte)NFSETransmitir.Status,
                            DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second)
                        },
                        Competencia = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second),
                        OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                        IncentivoFiscal = (sbyte)NFSETransmitir.IncentivadorCultural,
                        RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                        Servico = ObterServico(),
                        Prestador = ObterPrestador(),
                        Tomador = ObterTomador()
                    }
                }
            };

        /// <summary>
        /// Start and end of the range are the same RPS number, so only one note is requested,
        /// always on page "1". Unlike the other two requests, this one carries no signature.
        /// </summary>
        private string ObterConsultarLoteRpsEnvio(NFSEConsultar dados)
        {
            var consultarLoteRpsEnvio = new ConsultarNfseFaixaEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    CpfCnpj = new tcCpfCnpj { Item = dados.Prestador.CPFCNPJ, ItemElementName = dados.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf },
                    InscricaoMunicipal = dados.Prestador.IM
                },
                Faixa = new ConsultarNfseFaixaEnvioFaixa
                {
                    NumeroNfseInicial = dados.identificacaoRps.Numero,
                    NumeroNfseFinal = dados.identificacaoRps.Numero
                },
                Pagina = "1"
            };

            return GetXml(consultarLoteRpsEnvio);
        }

        /// <summary>
        /// The constant Id "cancel" is the reference the signature points to.
        /// CodigoCancelamentoSpecified is set so the fixed code 1 is actually serialized.
        /// </summary>
        private string ObterXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelarNfseEnvio = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        Id = "cancel",
                        CodigoCancelamento = 1,
                        CodigoCancelamentoSpecified = true,
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            CpfCnpj = new tcCpfCnpj { Item = dados.Prestador.CPFCNPJ, ItemElementName = dados.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf },
                            InscricaoMunicipal = dados.Prestador.IM,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                            Numero = dados.Numero
                        },
                    }
                }
            };

            // Signs Pedido rather than the root object, so the Signature element sits inside the
            // request node.
            cancelarNfseEnvio.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(cancelarNfseEnvio.Pedido, cancelarNfseEnvio.Pedido.InfPedidoCancelamento.Id, Certificado);
            return GetXml(cancelarNfseEnvio);
        }

        /// <summary>
        /// Decimal.Round without a mode uses banker's rounding, so 10.125 becomes 10.12 and 10.135
        /// becomes 10.14. Aliquota is formatted with "N" and parsed back in the current culture,
        /// which cuts it to that culture's number of decimal digits; with two digits, 2.5 comes out
        /// as 2.50.
        /// </summary>
        private tcDadosServico[] ObterServico()
        {
            return new[] {
                new tcDadosServico{
                    // Both CodigoMunicipio and MunicipioIncidencia take the provider's city code.
                    CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                    Discriminacao = NFSETransmitir.Servico.Discriminacao,
                    ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                    Valores = new tcValoresDeclaracaoServico{
                        ValorServicos = Decimal.Round(NFSETransmitir.Servico.ValorServico, 2),
                        ValorDeducoes = Decimal.Round(NFSETransmitir.Servico.ValorDeducoes, 2),
                        ValorPis = Decimal.Round(NFSETransmitir.Servico.ValorPis, 2),
                        ValorIr = Decimal.Round(NFSETransmitir.Servico.ValorIr, 2),
                        ValorCsll = Decimal.Round(NFSETransmitir.Servico.ValorCsll, 2),
                        ValorIss = Decimal.Round(NFSETransmitir.Servico.ValorIss, 2),
                        Aliquota = Convert.ToDecimal(NFSETransmitir.Servico.Aliquota.ToString("N"))
                    },
                    IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                    ExigibilidadeISS = (sbyte)NFSETransmitir.Servico.ExigibilidadeIss,
                    MunicipioIncidencia = NFSETransmitir.Prestador.CodigoMunicipio,
                    ResponsavelRetencao = (sbyte)(NFSETransmitir.Servico.IssRetido == Confirmacao.Sim ? 2 : 0),
                    ResponsavelRetencaoSpecified = NFSETransmitir.Servico.IssRetido == Confirmacao.Sim
                }
            };
        }

        /// <summary>
        /// Only the tomador's municipal registration is conditional. Every other field is copied
        /// directly from NFSETransmitir.Tomador.
        /// </summary>
        private tcDadosTomador ObterTomador() => new tcDadosTomador
        {
            RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
            IdentificacaoTomador = new tcIdentificacaoTomador
            {
                CpfCnpj = new tcCpfCnpj { Item = NFSETransmitir.Tomador.CPFCNPJ, ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf },
                InscricaoMunicipal = ObterInscricaoMunicipalTomador()
            },
            
            Endereco = new tcEndereco
            {
                Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                Numero = NFSETransmitir.Tomador.Endereco.Numero,
                Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                Cep = NFSETransmitir.Tomador.Endereco.CEP.ToString(),
                CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                Uf = NFSETransmitir.Tomador.Endereco.UF
            },
            Contato = new tcContato
            {
                Telefone = NFSETransmitir.Tomador.Telefone,
                Email = NFSETransmitir.Tomador.Email
            }
        };

        /// <summary>
        /// The tomador's IM is sent only when its address city matches the provider's city and is
        /// null otherwise. For example, a tomador in another city gets no IM even if one is stored.
        /// </summary>
        private string ObterInscricaoMunicipalTomador() => NFSETransmitir.Tomador.Endereco.CodigoMunicipio == NFSETransmitir.Prestador.CodigoMunicipio ? NFSETransmitir.Tomador.IM : null;

        private tcIdentificacaoPrestador ObterPrestador() => new tcIdentificacaoPrestador
        {
            CpfCnpj = new tcCpfCnpj { Item = NFSETransmitir.Prestador.CPFCNPJ, ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf },
            InscricaoMunicipal = NFSETransmitir.Prestador.IM,
        };

        /// <summary>
        /// Returns an empty dictionary for successful replies. In that case it stores the raw reply
        /// in Xml, which GetNFSERetorno then sets again from the same string.
        /// </summary>
        private Dictionary<string, string> ObterMensagensRetorno(object webMethodReturn)
        {
            var ret = new Dictionary<string, string>();
            // Deserialization happens here, and any exception it raises is caught in
            // GetNFSERetorno.
            var itens = ObterItens(webMethodReturn.ToString());

            // Error lists are keyed by Codigo; messages with the same code are joined under it.
            if (itens is ListaMensagemRetorno)
                foreach (var mensagem in ((ListaMensagemRetorno)itens).MensagemRetorno.ToList())
                    ret[mensagem.Codigo] = (ret.TryGetValue(mensagem.Codigo, out var anterior) ? anterior + Environment.NewLine : "") + $"{mensagem.Mensagem}{Environment.NewLine}Correção: {mensagem.Correcao}";
            else if (itens is ConsultarLoteRpsRespostaListaNfse || itens is tcCancelamentoNfse)
                Xml = webMethodReturn.ToString();

            return ret;
        }

        /// <summary>
        /// Picks the response type by substring search, in order. Any reply that contains neither
        /// name is deserialized as a cancellation response, and Item may be an error list or a
        /// success payload.
        /// </summary>
        private object ObterItens(string xmlWebMethodReturn)
        {
            if (xmlWebMethodReturn.Contains("EnviarLoteRpsSincronoResposta"))
                return XmlUtils.Deserializar<EnviarLoteRpsSincronoResposta>(xmlWebMethodReturn).Item;
            else if (xmlWebMethodReturn.Contains("ConsultarNfseFaixaResposta"))
                return XmlUtils.Deserializar<ConsultarNfseFaixaResposta>(xmlWebMethodReturn).Item;
            else
                return XmlUtils.Deserializar<CancelarNfseResposta>(xmlWebMethodReturn).Item;
        }

        #endregion

        #region Metodos Sobrescritos do Abstract

        /// <summary>
        /// Any Ambiente other than Producao falls to the homologation endpoint.
        /// </summary>
        protected override string GetWsdl() => Ambiente == Ambiente.Producao ? "https://www.nfse.erechim.rs.gov.br:8182/NfseService/NfseService?wsdl" : "https://www.nfse.erechim.rs.gov.br:8182/NfseService_Homolog/NfseService_Homolog?wsdl";

        protected override void InitializeParameters()
        {
            // The service name mirrors the WSDL path segment chosen in GetWsdl for the same
            // environment.
            ServiceName = Ambiente == Ambiente.Producao ? "NfseService" : "NfseService_Homolog";

            TrasmitirWebServiceMethodName = "EnviarLoteRpsSincrono";
            CancelarWebServiceMethodName = "CancelarNfse";
            ConsultarWebServiceMethodName = "ConsultarNfseFaixa";
        }

        /// <summary>
        /// If building the messages fails, the catch returns only the raw XML, with no messages and
        /// no protocol.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // Protocolo is an empty string when no transmission data is set.
                return new NFSERetorno
                {
                    Mensagens = ObterMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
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

        /// <summary>
        /// The reply is passed through unchanged, and all parsing happens in GetNFSERetorno.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            // The header always comes first and the signed cancellation body second.
            return new object[] { GerarCabecalho(), ObterXmlCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // Same header first, followed by the unsigned range query.
            return new object[] { GerarCabecalho(), ObterConsultarLoteRpsEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // Same header first, followed by the signed lot built from NFSETransmitir.
            return new object[] { GerarCabecalho(), ObterXmlEnviarLoteRpsEnvio() };
        }
        #endregion
    }
}
