/*
 * Builds, signs and sends NFS-e requests for three operations: issuing an RPS, querying by RPS and
 * cancelling. The base class takes argument arrays from the three GetWebMethodParams overrides and
 * passes raw responses to GetNFSERetorno and GetReturnTrasmitir. Each array holds a header XML
 * string followed by a body XML string. The issue body is built by a chain of builders, from
 * GetEnviarRpsEnvio down to tomador, serviço and valores, and all of them read the shared
 * NFSETransmitir state. That body is then signed and serialized against two embedded schemas. When
 * an issue response carries no error messages, the same RPS is queried at once, and the query
 * response replaces the issue response.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Deiss.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Deiss
{
    /// <summary>
    /// The base class supplies NFSETransmitir, Certificado, Ambiente, GetXml, SetSpecifiedProperty
    /// and GetWebService, which every builder below relies on.
    /// </summary>
    internal sealed class NotaDeiss : NotaEletronicaServico
    {
        /// <summary>
        /// The certificate is used later to sign the issue RPS and the cancel request, and the
        /// environment selects the WSDL in GetWsdl.
        /// </summary>
        public NotaDeiss(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente)
        {
        }

        /// <summary>
        /// Issue and cancel calls send this header as their first argument. The query built in
        /// GetWebMethodParamsConsultar sends it before the request body as well.
        /// </summary>
        private string GetCabecalho()
        {
            // Both version fields carry the same fixed value, and GetXml is called without schemas
            // here, so the header is not schema-validated the way the issue body is.
            var cabecalhoEnvio = new cabecalho
            {
                versao = "2.07",
                versaoDados = "2.07"

            };
            return GetXml(cabecalhoEnvio);
        }

        private string[] GetSchemas()
        {
            // Only GetXmlEnviarRpsEnvio passes these schemas; the query and cancel bodies are
            // serialized without validation.
            return new[] { Properties.Resources.Indaiatuba_nfse, Properties.Resources.Indaiatuba_xmldsig_core_schema20020212 };
        }

        private GerarNfseEnvio GetEnviarRpsEnvio()
        {

            // This is the root of the issue body; its one Rps comes from the builder chain below
            // and gets its Signature later in GetXmlEnviarRpsEnvio.
            var enviar = new GerarNfseEnvio
            {
                Rps = GetDeclaracaoPrestacaoServico()
            };

            return enviar;
        }

        private tcDeclaracaoPrestacaoServico GetDeclaracaoPrestacaoServico()
        {
            var dados = new tcDeclaracaoPrestacaoServico
            {
                InfDeclaracaoPrestacaoServico = GetInfDeclaracaoPrestacaoServico()
            };

            return dados;
        }

        private tcInfDeclaracaoPrestacaoServico GetInfDeclaracaoPrestacaoServico()
        {
            // Id is the reference the signer targets in GetXmlEnviarRpsEnvio, e.g. Numero "15"
            // gives "Rps15". The sbyte casts send the enums' numeric values, and IncentivoFiscal
            // is fixed at 2.
            var dados = new tcInfDeclaracaoPrestacaoServico
            {
                Rps = GetInfRps(),
                Competencia = NFSETransmitir.DataCompetencia.Date,
                Servico = GetServico(),
                Prestador = GetIdentificacaoPrestador(NFSETransmitir.Prestador),
                Tomador = GetDadosTomador(),
                RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                IncentivoFiscal = 2,
                Id = "Rps" + NFSETransmitir.Numero
            };
            return dados;
        }

        private tcDadosTomador GetDadosTomador()
        {
            // GetTsUf throws if the tomador UF is not an enum member name. A null Endereco throws
            // NullReferenceException while the body is being built.
            var dados = new tcDadosTomador
            {
                IdentificacaoTomador = GetIdentificacaoTomador(),
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                Endereco = new tcEndereco
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Complemento = NFSETransmitir.Tomador.Endereco.Complemento,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = GetTsUf(NFSETransmitir.Tomador.Endereco.UF),
                    CodigoPais = NFSETransmitir.Tomador.Endereco.CodigoPais.ToString(),
                    Cep = NFSETransmitir.Tomador.Endereco.CEP
                },
                Contato = new tcContato
                {
                    Telefone = NFSETransmitir.Tomador.Telefone,
                    Email = NFSETransmitir.Tomador.Email
                }
            };
            return dados;
        }

        private tcDadosPrestador GetDadosPrestador()
        {
            var dados = new tcDadosPrestador
            {
                IdentificacaoPrestador = GetIdentificacaoPrestador(NFSETransmitir.Prestador),
                RazaoSocial = NFSETransmitir.Prestador.RazaoSocial,
                Endereco = new tcEndereco
                {
                    Endereco = NFSETransmitir.Prestador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Prestador.Endereco.Numero,
                    Complemento = NFSETransmitir.Prestador.Endereco.Complemento,
                    Bairro = NFSETransmitir.Prestador.Endereco.Bairro,
                    CodigoMunicipio = NFSETransmitir.Prestador.Endereco.CodigoMunicipio,
                    Uf = GetTsUf(NFSETransmitir.Prestador.Endereco.UF),
                    CodigoPais = NFSETransmitir.Prestador.Endereco.CodigoPais.ToString(),
                    Cep = NFSETransmitir.Prestador.Endereco.CEP
                },
                Contato = new tcContato
                {
                    Email = NFSETransmitir.Prestador.Email
                }
            };
            return dados;
        }

        private tcIdentificacaoTomador GetIdentificacaoTomador()

        {

            // More than 11 characters selects Cnpj, so 11 digits gives Cpf and 14 gives Cnpj. A
            // null CPFCNPJ throws. An empty IM becomes null so XmlSerializer leaves the element
            // out.
            var dados = new tcIdentificacaoTomador
            {
                CpfCnpj = new tcCpfCnpj
                {
                    ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                    Item = NFSETransmitir.Tomador.CPFCNPJ
                },
                InscricaoMunicipal = NFSETransmitir.Tomador.IM != "" ? NFSETransmitir.Tomador.IM : null
            };
            return dados;
        }

        private tcIdentificacaoPrestador GetIdentificacaoPrestador(Prestador prestador)

        {
            // Unlike the tomador, IM is passed through unchanged. This builder is also used for
            // the query, where the provider comes from the caller's NFSEConsultar.
            var dados = new tcIdentificacaoPrestador
            {
                CpfCnpj = new tcCpfCnpj
                {
                    ItemElementName = prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                    Item = prestador.CPFCNPJ
                },
                InscricaoMunicipal = prestador.IM
            };
            return dados;
        }

        private tcDadosServico GetServico()

        {
            // IssRetido is fixed at 2, and MunicipioIncidencia reuses the place-of-service
            // municipality code instead of taking a separate value.
            var dados = new tcDadosServico
            {
                Valores = GetValoresDeclaracaoServico(),
                ItemListaServico = GetItemListaServico(NFSETransmitir.Servico.ItemListaServico),
                CodigoMunicipio = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                IssRetido = 2,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ExigibilidadeISS = (sbyte)NFSETransmitir.Servico.ExigibilidadeIss,
                MunicipioIncidencia = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico,
                NumeroProcesso = NFSETransmitir.Servico.NumeroProcesso,

            };
            return dados;
        }

        private tcValoresDeclaracaoServico GetValoresDeclaracaoServico()
        {
            // Each Specified flag is set to true so XmlSerializer writes the amount even when it
            // is zero. ValTotTributos is always sent as 0.
            var dados = new tcValoresDeclaracaoServico
            {
                ValorServicos = NFSETransmitir.Servico.ValorServico,
                ValorDeducoes = NFSETransmitir.Servico.ValorDeducoes,
                ValorDeducoesSpecified = true,
                ValorPis = NFSETransmitir.Servico.ValorPis,
                ValorPisSpecified = true,
                ValorCofins = NFSETransmitir.Servico.ValorCofins,
                ValorCofinsSpecified = true,
                ValorInss = NFSETransmitir.Servico.ValorInss,
                ValorInssSpecified = true,
                ValorIr = NFSETransmitir.Servico.ValorIr,
                ValorIrSpecified = true,
                ValorCsll = NFSETransmitir.Servico.ValorCsll,
                ValorCsllSpecified = true,
                OutrasRetencoes = NFSETransmitir.Servico.OutrasRetencoes,
                OutrasRetencoesSpecified = true,
                DescontoCondicionado = NFSETransmitir.Servico.DescontoCondicionado,
                DescontoCondicionadoSpecified = true,
                DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado,
                DescontoIncondicionadoSpecified = true,
                ValTotTributos = 0,
                ValTotTributosSpecified = true

            };
            // ValorIss and Aliquota are filled only for Simples Nacional providers, and otherwise
            // keep their defaults. The rate is scaled by 100, e.g. 0.05 becomes 5.
            if (NFSETransmitir.OptanteSimplesNacional == Confirmacao.Sim)
            {
                dados.ValorIss = NFSETransmitir.Servico.ValorIss;
                dados.Aliquota = NFSETransmitir.Servico.Aliquota * 100;
            }

            return dados;
        }

        private tsItemListaServico GetItemListaServico(string ItemListaServico)
        {
            // The input gets an "Item" prefix, so "1401" is looked up as member Item1401.
            // Enum.Parse throws ArgumentException when no member has that name, which aborts
            // building the issue body.
            return (tsItemListaServico)Enum.Parse(typeof(tsItemListaServico), "Item" + ItemListaServico);
        }

        private tsUf GetTsUf(string uf)
        {
            // Enum.Parse is case-sensitive here, so the UF text must match the member name
            // exactly, e.g. "SP".
            return (tsUf)Enum.Parse(typeof(tsUf), uf);
        }

        private tcInfRps GetInfRps()
        {
            // This Id is the bare RPS number, unlike the "Rps"-prefixed Id on the declaration that
            // is used for signing. DataEmissao drops the time of day.
            var dados = new tcInfRps
            {
                IdentificacaoRps = GetIdentificacaoRps(NFSETransmitir.Numero, NFSETransmitir.Serie),
                DataEmissao = NFSETransmitir.DataEmissao.Date,
                Status = (sbyte)NFSETransmitir.Status,
                Id = NFSETransmitir.Numero
            };
            return dados;
        }

        private tcIdentificacaoRps GetIdentificacaoRps(string numero, string serie)

        {
            // Tipo is fixed at 1 for both the issue and the query.
            var dados = new tcIdentificacaoRps
            {
                Numero = numero,
                Serie = serie,
                Tipo = 1
            };
            return dados;
        }

        private object GetItens(string xmlWebMethodReturn)
        {
            // The response type is chosen by searching the raw text for root names. Anything that
            // matches neither of the first two is deserialized as a cancel response, and a failure
            // there throws.
            if (xmlWebMethodReturn.Contains("GerarNfseResposta"))
                return xmlWebMethodReturn.Deserializar<GerarNfseResposta>().Item;
            return xmlWebMethodReturn.Contains("ConsultarNfseRpsResposta") ? xmlWebMethodReturn.Deserializar<ConsultarNfseRpsResposta>().Item : xmlWebMethodReturn.Deserializar<CancelarNfseResposta>().Item;
        }

        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            // Only a ListaMensagemRetorno item produces entries. The first message for each Codigo
            // is kept and later duplicates are dropped. Each value is the message, a line break,
            // then the correction text.
            var result = new Dictionary<string, string>();
            var item = GetItens(webMethodReturn.ToString());
            if (item is ListaMensagemRetorno)
                foreach (var lm in ((ListaMensagemRetorno)item).MensagemRetorno.ToList().Where(lm => !result.ContainsKey(lm.Codigo)))
                    result.Add(lm.Codigo, lm.Mensagem + "\r\nCorreção: " + lm.Correcao);
            return result;
        }

        private string GetXmlEnviarRpsEnvio()
        {
            // Specified flags are set before signing because the digest covers the values as
            // serialized. Changing the body after GetSignature would make the signature no longer
            // match. The result is also kept in Xml.
            var dados = GetEnviarRpsEnvio();


            SetSpecifiedProperty(dados);
            dados.Rps.Signature = XmlUtils.GetSignature<SignatureType>(dados, dados.Rps.InfDeclaracaoPrestacaoServico.Id, Certificado);
            Xml = GetXml(dados, GetSchemas());
            return Xml;
        }

        private string GetConsultarNfseRpsEnvio(NFSEConsultar nfseConsultar)
        {
            // The RPS number, series and provider come from nfseConsultar, so a lookup on a fresh
            // instance needs nothing from a transmission.
            var dados = new ConsultarNfseRpsEnvio
            {
                IdentificacaoRps = GetIdentificacaoRps(nfseConsultar.identificacaoRps.Numero, nfseConsultar.identificacaoRps.Serie),
                Prestador = GetIdentificacaoPrestador(nfseConsultar.Prestador)
            };
            return GetXml(dados);
        }

        private string GetXmlCancelarNfseEnvio(NFSECancelar dados1)
        {
            // CodigoCancelamento is fixed at 2, and the constant Id "cancel" is the reference
            // passed to the signer. The signature is attached to Pedido, not to the whole
            // envelope.
            var dados = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            Numero = dados1.Numero,
                            CpfCnpj = new tcCpfCnpj()
                            {
                                ItemElementName = dados1.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                                Item = dados1.Prestador.CPFCNPJ
                            },
                            CodigoMunicipio = dados1.Prestador.CodigoMunicipio,
                            InscricaoMunicipal = dados1.Prestador.IM
                        },
                        CodigoCancelamento = 2,
                        Id = "cancel"
                    }
                }
            };
            SetSpecifiedProperty(dados);
            dados.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(dados.Pedido, dados.Pedido.InfPedidoCancelamento.Id, Certificado);
            return GetXml(dados);
        }

        protected override string GetWsdl()
        {
            // Production uses the production endpoint, and any other Ambiente value uses the
            // homologation endpoint.
            return Ambiente == Ambiente.Producao ? "https://deiss.indaiatuba.sp.gov.br/producao/nfse?wsdl" : "https://deiss.indaiatuba.sp.gov.br/homologacao/nfse?wsdl";
        }

        protected override void InitializeParameters()
        {
            ServiceName = "NfseWebServiceService";
            TrasmitirWebServiceMethodName = "GerarNfse";
            // GetReturnTrasmitir calls the query method by the literal "ConsultarNfsePorRps"
            // rather than this property, so both must be changed together.
            ConsultarWebServiceMethodName = "ConsultarNfsePorRps";
            CancelarWebServiceMethodName = "CancelarNfse";

        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // If deserializing the messages throws, the catch still returns the raw XML, but
                // with Mensagens left unset.
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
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
        private NFSEConsultar GetNfseConsultar(string cpfCnpj, string im)
        {
            // The query input is rebuilt from the last transmitted number and series plus the
            // provider identifiers given here, so NFSETransmitir must still hold the issued RPS.
            var nfseconsultar = new NFSEConsultar
            {
                Prestador = new Prestador
                {
                    CPFCNPJ = cpfCnpj,
                    IM = im
                },
                identificacaoRps = new IdentificacaoRps { Numero = NFSETransmitir.Numero, Serie = NFSETransmitir.Serie }
            };
            return nfseconsultar;
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // An empty dictionary is taken as an accepted issue, so the RPS is queried and the
            // query response is returned instead. Any message returns the issue response
            // unchanged. An exception from GetMensagensRetorno is not caught here.
            var dicionario = GetMensagensRetorno(webMethodReturn);
            if (dicionario.Count == 0)
            {
                var consulta = GetWebService().ExecuteMethod<object>("ConsultarNfsePorRps", GetCabecalho(), GetConsultarNfseRpsEnvio(GetNfseConsultar(NFSETransmitir.Prestador.CPFCNPJ, NFSETransmitir.Prestador.IM)));
                return consulta;
            }
            return webMethodReturn;
        }


        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            // The header must come first and the signed cancel body second.
            return new object[] { GetCabecalho(), GetXmlCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // The query sends the same header as the other two operations, followed by the
            // unsigned query body.
            return new object[] { GetCabecalho(), GetConsultarNfseRpsEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // GetXmlEnviarRpsEnvio also sets Xml as a side effect, so that property only reflects
            // the issue body once this array has been built.
            return new object[] { GetCabecalho(), GetXmlEnviarRpsEnvio() };
        }


    }
}
