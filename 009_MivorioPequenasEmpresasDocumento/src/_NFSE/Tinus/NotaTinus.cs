/*
 * Turns the service data passed to Transmitir into a signed ABRASF batch submission
 * (EnviarLoteRpsEnvio) XML for the Tinus layout. Transmitir stores the input in NFSETransmitir,
 * and every builder method reads that shared property, so it must be set before
 * GetXmlEnviarLoteRpsEnvio runs. That method builds a batch holding one RPS from the nested
 * builders, signs the RPS, then signs the batch, and serializes the result. The web-service
 * overrides return null, and Transmitir returns only the generated XML, with an empty protocol and
 * message dictionary.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Tinus.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Collections.Generic;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Tinus {
    internal sealed class NotaTinus : NotaEletronicaServico {
        public NotaTinus(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente) {
        }

        private string GetnfseCabecMsg() {
            return @"<cabecalho xmlns=""http://www.abrasf.org.br/nfse.xsd"" versao=""1.00""><versaoDados>1.00</versaoDados></cabecalho>";
        }

        /// <summary>
        /// Builds a batch with exactly one RPS, matching the single-element array from GetListaRps,
        /// and reuses the RPS number as the batch number.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio() {
            var enviarLoteRpsEnvio = new EnviarLoteRpsEnvio {
                LoteRps = new tcLoteRps {
                    id = "lote",
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps(),
                    NumeroLote = NFSETransmitir.Numero,
                    QuantidadeRps = 1,
                }
            };
            // Called before both signatures are computed, so anything it changes on the object
            // tree is already in place when signing.
            SetSpecifiedProperty(enviarLoteRpsEnvio);
            // The RPS is signed against its InfRps id. This happens before the batch is signed, so
            // the RPS signature is already present inside LoteRps when the batch signature is
            // taken over the "lote" id.
            enviarLoteRpsEnvio.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio.LoteRps.ListaRps[0], enviarLoteRpsEnvio.LoteRps.ListaRps[0].InfRps.id, Certificado);
            enviarLoteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio, enviarLoteRpsEnvio.LoteRps.id, Certificado);
            // Serializes using the Tinus NFS-e and xmldsig schema resources, strips all
            // namespaces, and keeps the result in the Xml property as well as returning it.
            Xml = GetXml(enviarLoteRpsEnvio, Properties.Resources.Tinus_nfse, Properties.Resources.Tinus_xmldsig_core_schema20020212).RemoveAllNamespaces();
            return Xml;
        }

        private tcRps[] GetListaRps() {
            return new[] {
                new tcRps() {
                    InfRps = GetInfRps(),
                }
            };
        }

        /// <summary>
        /// The id joins number and series with no separator, e.g. Numero 15 and Serie "A" give
        /// "rps15A", which is the reference the RPS signature uses.
        /// </summary>
        private tcInfRps GetInfRps() {
            return new tcInfRps() {
                id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                IdentificacaoRps = GetIdentificacaoRps(),
                DataEmissao = GetDateTime(),
                NaturezaOperacao = (sbyte)NFSETransmitir.NaturezaOperacao,
                RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
                Status = (sbyte)NFSETransmitir.Status,
                Servico = GetServico(),
                Prestador = GetPrestador(),
                Tomador = GetTomador(),
            };
        }

        private tcIdentificacaoRps GetIdentificacaoRps() {
            return new tcIdentificacaoRps() {
                Numero = NFSETransmitir.Numero,
                Serie = NFSETransmitir.Serie,
                Tipo = 1, // RPS
            };
        }

        /// <summary>
        /// Rebuilds DataEmissao from its parts down to the second, so fractions are dropped
        /// (10:30:45.678 becomes 10:30:45) and the result has DateTimeKind.Unspecified.
        /// </summary>
        private DateTime GetDateTime() {
            return new DateTime(
                NFSETransmitir.DataEmissao.Year,
                NFSETransmitir.DataEmissao.Month,
                NFSETransmitir.DataEmissao.Day,
                NFSETransmitir.DataEmissao.Hour,
                NFSETransmitir.DataEmissao.Minute,
                NFSETransmitir.DataEmissao.Second
            );
        }

        /// <summary>
        /// The service's CodigoMunicipio is taken from the provider, not from the service data.
        /// </summary>
        private tcDadosServico GetServico() {
            return new tcDadosServico() {
                Valores = GetValores(),
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
            };
        }

        private tcValores GetValores() {
            return new tcValores() {
                BaseCalculo = NFSETransmitir.Servico.BaseCalculo, 
                IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                ValorServicos = NFSETransmitir.Servico.ValorServico, 
                ValorIr = NFSETransmitir.Servico.ValorIr,
                ValorIss = NFSETransmitir.Servico.ValorIss,
                Aliquota = NFSETransmitir.Servico.Aliquota,
                ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse
            };
        }

        private tcIdentificacaoPrestador GetPrestador() {
            return new tcIdentificacaoPrestador() {
                Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        private tcDadosTomador GetTomador() {
            return new tcDadosTomador {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = GetIdentificacaoTomador(),
                Endereco = GetEndereco(),
                Contato = GetContato(),
            };
        }

        private tcContato GetContato() {
            return new tcContato() {
                Telefone = NFSETransmitir.Tomador.Telefone,
                Email = NFSETransmitir.Tomador.Email,
            };
        }

        /// <summary>
        /// CEP goes through Convert.ToInt32, so it must be purely numeric; a value with a hyphen
        /// throws instead of producing a number.
        /// </summary>
        private tcEndereco GetEndereco() {
            return new tcEndereco() {
                Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                Numero = NFSETransmitir.Tomador.Endereco.Numero,
                Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
                CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                Uf = NFSETransmitir.Tomador.Endereco.UF,
            };
        }

        /// <summary>
        /// Chooses the element by length alone: 11 characters or fewer gives Cpf, longer gives
        /// Cnpj, so "12345678901" is a CPF and a 14-digit value is a CNPJ.
        /// </summary>
        private tcIdentificacaoTomador GetIdentificacaoTomador() {
            return new tcIdentificacaoTomador() {
                CpfCnpj = new tcCpfCnpj {
                    Item = NFSETransmitir.Tomador.CPFCNPJ,
                    ItemElementName = (NFSETransmitir.Tomador.CPFCNPJ.Length > 11) ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                }
            };
        }

        /// <summary>
        /// This class supplies no WSDL, web-method parameters or response parsing; these overrides
        /// do nothing or return null.
        /// </summary>
        protected override void InitializeParameters() {
        }

        protected override string GetWsdl() {
            return null;
        }

        protected override object GetReturnTrasmitir(object webMethodReturn) {
            return null;
        }

        protected override object[] GetWebMethodParamsTransmitir() {
            return null;
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados) {
            return null;
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados) {
            return null;
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn) {
            return null;
        }
        /// <summary>
        /// NFSETransmitir is assigned first because every builder reads it.
        /// </summary>
        public override NFSERetorno Transmitir(NFSETransmitir dados) {
            NFSETransmitir = dados;
            try {
                return new NFSERetorno {
                    Mensagens = new Dictionary<string, string>(),
                    Protocolo = string.Empty,
                    Xml = GetXmlEnviarLoteRpsEnvio()
                };
            } catch {
                // On any exception the XML is built again and returned without messages or
                // protocol; an exception thrown by this second build reaches the caller.
                return new NFSERetorno {
                    Xml = GetXmlEnviarLoteRpsEnvio()
                };
            }
        }
    }
}
