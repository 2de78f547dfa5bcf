/*
 * Builds the XML of a service-invoice request from the data passed to Transmitir, without calling
 * any web service. Transmitir first stores that data in the inherited NFSETransmitir property.
 * GetXmlRequisicao then assembles a tcInfRequisicao tree through small builder methods, each
 * reading from that property, and serializes it with the inherited GetXml. Every builder depends
 * on NFSETransmitir already being set, so they are only reached through Transmitir.
 */
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseFlorianopolis.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseFlorianopolis
{
    public class NotaNfseFlorianopolis : NotaEletronicaServico
    {
        #region Properties e Constructors

        /// <summary>
        /// Certificate and environment go to the base class. The environment is read back as
        /// Ambiente when the request's TipoSistema is chosen.
        /// </summary>
        public NotaNfseFlorianopolis(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }

        #endregion Properties e Constructors

        #region Methods

        /// <summary>
        /// The whole tree is built here and serialized by GetXml, with the Florianopolis_nfse
        /// resource as the only element of the array it receives.
        /// </summary>
        private string GetXmlRequisicao()
        {
            return GetXml(GetInfRequisicao(), new[] {Properties.Resources.Florianopolis_nfse});
        }

        private tcInfRequisicao GetInfRequisicao()
        {
            // Id joins the literal, the number and the series with no separator, so number 15 and
            // series "1" give "rps151". TipoSistema is 1 only in production and 0 for any other
            // Ambiente value.
            var infRequisicao = new tcInfRequisicao
                                    {
                                        Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                                        Versao = 2.0M,
                                        TipoSistema = Ambiente == Ambiente.Producao ? 1 : 0,
                                        AEDF = GetInformacaoAEDF(),
                                        CFPS = NFSETransmitir.Servico.CodigoFiscalPrestacaoServico,
                                        DataEmissao = GetDateTime(),
                                        DadosServico = GetDadosServico(),
                                        Tomador = GetTomador()
                                    };
            return infRequisicao;
        }

        private tcDadosTomador GetTomador()
        {
            return new tcDadosTomador
                       {
                           IdentificacaoTomador = GetIdentificacaoTomador(),
                           RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                           Endereco = GetEndereco(),
                           Contato = GetContato()
                       };
        }

        /// <summary>
        /// Telefone is filled only for a non-empty phone string converted with GetLong, and
        /// TelefoneSpecified is set true only in that branch. Email is copied as is, even when null
        /// or empty.
        /// </summary>
        private tcContato GetContato()
        {
            var contato = new tcContato();

            if (!string.IsNullOrEmpty(NFSETransmitir.Tomador.Telefone))
            {
                contato.TelefoneSpecified = !string.IsNullOrEmpty(NFSETransmitir.Tomador.Telefone);
                contato.Telefone = NFSETransmitir.Tomador.Telefone.GetLong();
            }
            contato.Email = NFSETransmitir.Tomador.Email;
            return contato;
        }

        private tcEndereco GetEndereco()
        {
            // Municipality code and CEP are each wrapped in their own object's Item by
            // GetMunicipio and GetCodigoPostal. The other address fields are copied directly.
            return new tcEndereco
                       {
                           Logradouro = NFSETransmitir.Tomador.Endereco.Logradouro,
                           Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                           Municipio = GetMunicipio(),
                           UF = NFSETransmitir.Tomador.Endereco.UF,
                           CodigoPostal = GetCodigoPostal()
                       };
        }

        private tcCodigoPostal GetCodigoPostal()
        {
            return new tcCodigoPostal
                       {
                           Item = NFSETransmitir.Tomador.Endereco.CEP,
                       };
        }

        private tcMunicipio GetMunicipio()
        {
            return new tcMunicipio
                       {
                           Item = NFSETransmitir.Tomador.Endereco.CodigoMunicipio
                       };
        }

        private tcIdentificacaoTomador GetIdentificacaoTomador()
        {
            // The taker's CPF or CNPJ is nested two levels deep: tcIdentificacaoTomador holds
            // tcDocIdTomador, whose Item carries the document.
            return new tcIdentificacaoTomador
                       {
                           DocIdTomador = GetDocIdTomador()
                       };
        }

        private tcDocIdTomador GetDocIdTomador()
        {
            return new tcDocIdTomador
                       {
                           Item = NFSETransmitir.Tomador.CPFCNPJ
                       };
        }

        private tcDadosServico GetDadosServico()
        {
            // ValorISSQN is the rate times the service value, rounded to two places with
            // decimal.Round's default to-even rule. A rate of 0.05 on 123.45 gives 6.1725, which
            // becomes 6.17, and an exact midpoint such as 0.125 becomes 0.12.
            return new tcDadosServico
                       {
                           ItemServico = GetItemServico(),
                           BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                           ValorISSQN = decimal.Round(NFSETransmitir.Servico.Aliquota * NFSETransmitir.Servico.ValorServico, 2),
                           ValorTotalServicos = NFSETransmitir.Servico.ValorServico
                       };
        }

        private tcItemServico[] GetItemServico()
        {
            // The request always carries exactly one item. ValorUnitario divides the total by
            // Quantidade, so 300 over 3 gives 100. Because the result is decimal, a zero quantity
            // throws DivideByZeroException, which Transmitir's catch handles. CST is the numeric
            // value of the TipoTributacao enum.
            return new[]
                       {
                           new tcItemServico
                               {
                                   IdCNAE = NFSETransmitir.Servico.ItemListaServico.GetInteger(),
                                   CodigoAtividade = NFSETransmitir.Servico.CodigoCnae,
                                   DescricaoServico = NFSETransmitir.Servico.Discriminacao,
                                   CST = (int) NFSETransmitir.Servico.TipoTributacao,
                                   Aliquota = NFSETransmitir.Servico.Aliquota,
                                   ValorUnitario = NFSETransmitir.Servico.ValorServico/NFSETransmitir.Servico.Quantidade,
                                   Quantidade = NFSETransmitir.Servico.Quantidade,
                                   ValorTotal = NFSETransmitir.Servico.ValorServico
                               }
                       };
        }

        private System.DateTime GetDateTime()
        {
            // Only the date part is kept, so an emission at 14:30 becomes midnight of the same
            // day, with DateTimeKind.Unspecified.
            return new System.DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day);
        }

        private tcInformacaoAEDF GetInformacaoAEDF()
        {
            // The authorization code comes from the invoice data, while the AEDF type is always
            // NORMAL.
            return new tcInformacaoAEDF
                       {
                           AEDF = NFSETransmitir.CodigoAutorizacaoEmissaoDocumentosFiscais,
                           TipoAedf = tsTipoAedf.NORMAL
                       };
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            return null;
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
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

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return null;
        }

        protected override string GetWsdl()
        {
            return null;
        }

        protected override void InitializeParameters()
        {
        }

        public override NFSERetorno Transmitir(NFSETransmitir dados)
        {
            // This must be assigned before GetXmlRequisicao, because every builder reads
            // NFSETransmitir.
            NFSETransmitir = dados;
            try
            {
                // On success the result has an empty message dictionary, an empty protocol and the
                // generated XML.
                return new NFSERetorno
                           {
                               Mensagens = new System.Collections.Generic.Dictionary<string, string>(),
                               Protocolo = string.Empty,
                               Xml = GetXmlRequisicao()
                           };
            }
            catch
            {
                // Any exception from the first build leads here, and the XML is built again.
                // Mensagens and Protocolo keep their defaults. If this second call also throws,
                // the exception leaves Transmitir.
                return new NFSERetorno
                           {
                               Xml = GetXmlRequisicao()
                           };
            }
        }

        #endregion Methods
    }
}
