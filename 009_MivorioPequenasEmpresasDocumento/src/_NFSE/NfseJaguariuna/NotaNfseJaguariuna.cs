/*
 * Turns the invoice data held in NFSETransmitir into the XML of a single Jaguariuna NFS-e note.
 * Transmitir stores its argument in NFSETransmitir first, because every Get* helper reads from it.
 * GetXmlNfe then fills one notafiscal from four parts: the provider, the taker, the place of
 * service and the service detail. It serializes the result through the inherited GetXml and keeps
 * it in Xml. Transmitir returns that XML in an NFSERetorno, and it calls none of the web-method
 * overrides, all of which return null.
 */
using System.Collections.Generic;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJaguariuna.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJaguariuna
{
    internal sealed class NotaNfseJaguariuna : NotaEletronicaServico
    {
        /// <summary>
        /// Used as the country in both the place-of-service block and the taker block.
        /// </summary>
        const string PAIS = "BRASIL";

        public NotaNfseJaguariuna(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente)
        {

        }

        /// <summary>
        /// Builds an nfe holding exactly one notafiscal and serializes it with the Jaguariuna_nfse
        /// resource. It stores the text in the inherited Xml property and also returns it.
        /// </summary>
        private string GetXmlNfe()
        {
            var nota = new nfe
            {
                notafiscal = new[]
                {
                    new nfeNotafiscal
                    {
                        dadosprestador = GetDadosPrestador(),
                        dadostomador = GetDadosTomador(),
                        dadosservico = GetDadosServico(),
                        detalheservico = GetDadosDetalheServico()
                    }
                }
            };

            Xml = GetXml(nota, new[] { Properties.Resources.Jaguariuna_nfse });

            return Xml;
        }

        private string GetEmail()
        {
            // A null or empty email is sent as the literal "NT", so the email element is never
            // empty.
            return !string.IsNullOrEmpty(NFSETransmitir.Tomador.Email) ? NFSETransmitir.Tomador.Email : "NT";
        }

        private nfeNotafiscalDetalheservicoIssretido IsIssRetido()
        {
            // Only Confirmacao.Nao maps to Item1, and any other value maps to Item2.
            return NFSETransmitir.Servico.IssRetido == Confirmacao.Nao
                ? nfeNotafiscalDetalheservicoIssretido.Item1
                : nfeNotafiscalDetalheservicoIssretido.Item2;
        }

        private nfeNotafiscalDadostomadorTipodoc GetTipoDoc()
        {
            // Picks the document type by length: a 14-digit CNPJ gives Item1 and an 11-digit CPF
            // gives Item2. A null CPFCNPJ throws here.
            return NFSETransmitir.Tomador.CPFCNPJ.Length > 11
                ? nfeNotafiscalDadostomadorTipodoc.Item1
                : nfeNotafiscalDadostomadorTipodoc.Item2;
        }

        private nfeNotafiscalDetalheservico GetDadosDetalheServico()
        {
            return new nfeNotafiscalDetalheservico
            {
                item = GetItem(),
                descontoIncondicional = NFSETransmitir.Servico.DescontoIncondicionado,
                inss = NFSETransmitir.Servico.ValorInss,
                ir = NFSETransmitir.Servico.ValorIr,
                csll = NFSETransmitir.Servico.ValorCsll,
                cofins = NFSETransmitir.Servico.ValorCofins,
                pispasep = NFSETransmitir.Servico.ValorPis,
                deducaoMaterial = NFSETransmitir.Servico.ValorDeducoes,
                issretido = IsIssRetido(),
                obs = NFSETransmitir.Observacao
            };
        }

        private nfeNotafiscalDetalheservicoItem GetItem()
        {
            return new nfeNotafiscalDetalheservicoItem
            {
                descricao = NFSETransmitir.Servico.Discriminacao,
                valor = NFSETransmitir.Servico.ValorServico,
                codigo = NFSETransmitir.Servico.ItemListaServico.GetNumber().PadLeft(4, '0'),
                aliquota = NFSETransmitir.Servico.Aliquota,
            };
        }

        private nfeNotafiscalDadosservico GetDadosServico()
        {
            // When the service's municipality code equals the provider's, the provider's address
            // is used as the place of service. Otherwise the taker's address is used.
            return NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico == NFSETransmitir.Prestador.CodigoMunicipio
                ? GetDadosServicoByPrestador()
                : GetDadosServicoByTomador();
        }

        private nfeNotafiscalDadosservico GetDadosServicoByPrestador()
        {
            return new nfeNotafiscalDadosservico
            {
                pais = PAIS,
                logradouro = NFSETransmitir.Prestador.Endereco.Logradouro,
                numero = NFSETransmitir.Prestador.Endereco.Numero.GetNumber(6),
                complemento = string.IsNullOrEmpty(NFSETransmitir.Prestador.Endereco.Complemento) ? "." : NFSETransmitir.Prestador.Endereco.Complemento,
                bairro = NFSETransmitir.Prestador.Endereco.Bairro,
                uf = NFSETransmitir.Prestador.Endereco.UF,
                cidade = NFSETransmitir.Prestador.Endereco.DescricaoMunicipio,
                cep = NFSETransmitir.Prestador.Endereco.CEP.ToString()
            };
        }

        private nfeNotafiscalDadosservico GetDadosServicoByTomador()
        {
            return new nfeNotafiscalDadosservico
            {
                pais = PAIS,
                logradouro = NFSETransmitir.Tomador.Endereco.Logradouro,
                numero = NFSETransmitir.Tomador.Endereco.Numero.GetNumber(6),
                complemento = string.IsNullOrEmpty(NFSETransmitir.Tomador.Endereco.Complemento) ? "." : NFSETransmitir.Tomador.Endereco.Complemento,
                bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                uf = NFSETransmitir.Tomador.Endereco.UF,
                cidade = NFSETransmitir.Tomador.Endereco.DescricaoMunicipio,
                cep = NFSETransmitir.Tomador.Endereco.CEP.ToString()
            };
        }

        private nfeNotafiscalDadostomador GetDadosTomador()
        {
            return new nfeNotafiscalDadostomador
            {
                tipodoc = GetTipoDoc(),
                documento = NFSETransmitir.Tomador.CPFCNPJ,
                ie = NFSETransmitir.Tomador.IE,
                nometomador = NFSETransmitir.Tomador.RazaoSocial.Truncate(50),
                pais = PAIS,
                logradouro = NFSETransmitir.Tomador.Endereco.Logradouro,
                numero = NFSETransmitir.Tomador.Endereco.Numero.GetNumber(6),
                complemento = string.IsNullOrEmpty(NFSETransmitir.Tomador.Endereco.Complemento) ? "." : NFSETransmitir.Tomador.Endereco.Complemento,
                bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                uf = NFSETransmitir.Tomador.Endereco.UF,
                cidade = NFSETransmitir.Tomador.Endereco.DescricaoMunicipio,
                cep = NFSETransmitir.Tomador.Endereco.CEP.ToString(),
                email = GetEmail()
            };
        }

        private nfeNotafiscalDadosprestador GetDadosPrestador()
        {
            return new nfeNotafiscalDadosprestador
            {
                dataemissao = NFSETransmitir.DataEmissao.ToString("dd/MM/yyyy"),
                im = NFSETransmitir.Prestador.IM,
                numeronota = NFSETransmitir.Numero.GetNumber(6),
            };
        }

        protected override void InitializeParameters()
        {

        }

        /// <summary>
        /// None of these web-service hooks is used by Transmitir here, and each one returns null.
        /// </summary>
        protected override string GetWsdl()
        {
            return null;
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            return null;
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return null;
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return null;
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            return null;
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            return null;
        }

        public override NFSERetorno Transmitir(NFSETransmitir dados)
        {
            // This must run before GetXmlNfe, because all the builders read NFSETransmitir.
            NFSETransmitir = dados;

            try
            {
                // The success result has an empty message dictionary and an empty protocol, and
                // the generated XML is its only content.
                return new NFSERetorno
                {
                    Mensagens = new Dictionary<string, string>(),
                    Protocolo = string.Empty,
                    Xml = GetXmlNfe(),
                };
            }
            catch
            {
                // The XML is built a second time and returned with no Mensagens or Protocolo. If
                // this second call throws, the exception leaves Transmitir.
                return new NFSERetorno { Xml = GetXmlNfe() };
            }
        }
    }
}
