/*
 * Builds the SOAP requests of a municipal NFS-e web service (lot version "2.03") from the generic
 * transmit, cancel and consult data, sends them through the generated NfsePortSoap11Service proxy,
 * and maps each reply into an NFSERetorno. Transmitir goes through RetornarNotaTransmitir, which
 * nests RetornarListRps, RetornarTomador, RetornarServicos and RetornarCpfCnpj, then through
 * GetNFSERetorno and TratarMensagens; Cancelar and Consultar each pair one request builder with
 * inline reply mapping. The only state used is what the base class holds: Ambiente sets the
 * Homologa flag on every request, and ConfiguracaoNFSe can replace the endpoint. The base-class
 * hooks for building web-method parameters throw NotSupportedException, because the public
 * operations here call the proxy directly.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.MarialvaElotech;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203
{
    public class NotaElotech203 : NotaEletronicaServico
    {
        public NotaElotech203(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao configuracaoNFSe) : base(certificado, ambiente, configuracaoNFSe)
        {
        }
         
        /// <summary>
        /// Picks the document type by length alone: more than 11 characters is tagged Cnpj,
        /// otherwise Cpf. For example, "12345678000190" (14) becomes Cnpj and "12345678901" (11)
        /// becomes Cpf. Nothing is stripped, so a formatted "123.456.789-01" (14 characters) is
        /// also tagged Cnpj. A null argument throws on .Length.
        /// </summary>
        private tcCpfCnpj RetornarCpfCnpj(string cpfCnpj)
        {
            return new tcCpfCnpj
            {
               ItemElementName = cpfCnpj.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
               Item = cpfCnpj
            };
        }

        /// <summary>
        /// IM is marked as specified unless it is exactly the empty string, so a null IM still
        /// counts as specified. A null IE is sent as "ISENTO". The municipality code comes from
        /// Tomador rather than from its Endereco, and CodigoMunicipioSpecified is always true.
        /// </summary>
        private tcDadosTomador RetornarTomador(NFSETransmitir dados)
        {
            return new tcDadosTomador
            {
               IdentificacaoTomador = new tcIdentificacaoTomador
               {
                  CpfCnpj = RetornarCpfCnpj(dados.Tomador.CPFCNPJ),
                  InscricaoMunicipal = dados.Tomador.IM,
                  InscricaoMunicipalSpecified = dados.Tomador.IM != ""
               },
               Endereco = new tcEndereco
               {
                  Bairro = dados.Tomador.Endereco.Bairro,
                  Cep = dados.Tomador.Endereco.CEP,
                  Endereco = dados.Tomador.Endereco.Logradouro,
                  CodigoMunicipio = dados.Tomador.CodigoMunicipio,
                  Uf = dados.Tomador.Endereco.UF,
                  Complemento = dados.Tomador.Endereco.Complemento,
                  Numero = dados.Tomador.Endereco.Numero,
                  CodigoMunicipioSpecified = true
               },
               InscricaoEstadual = dados.Tomador.IE ?? "ISENTO",
               RazaoSocial = dados.Tomador.RazaoSocial,
               Contato = new tcContato
               {
                  Email = dados.Tomador.Email,
                  Telefone = dados.Tomador.Telefone
               }
            };
        }

        /// <summary>
        /// Yields one tcItemServico per entry of dados.Servicos, in list order. An empty list gives
        /// an empty array, and a null list throws.
        /// </summary>
        private tcItemServico[] RetornarServicos(NFSETransmitir dados)
        {
            List<tcItemServico> listaServicos = new List<tcItemServico>();
            dados.Servicos.ForEach(x => listaServicos.Add(RetornarServico(x)));
            return listaServicos.ToArray();
        }

        /// <summary>
        /// ValorLiquido is quantity times unit price with the discount not subtracted: 3 × 50.00
        /// gives 150.00 even when DescontoCondicionado is 10.00. Dots are removed from the
        /// service-list item, so "14.01" becomes "1401". Tributavel is fixed at 1 and the unit at
        /// UN.
        /// </summary>
        private tcItemServico RetornarServico(Servico servico)
        {
            return new tcItemServico
            {
               CodigoCnae = servico.CodigoCnae,
               Descricao = servico.DescricaoServico,
               Tributavel = 1,
               ValorLiquido = (decimal) servico.Quantidade * servico.ValorServico,
               ValorDesconto = servico.DescontoCondicionado,
               ValorUnitario = servico.ValorServico,
               Quantidade = (decimal) servico.Quantidade,
               Unidade = tsUnidade.UN,
               ItemListaServico = servico.ItemListaServico.Replace(".", "")
            };
        }

        /// <summary>
        /// Builds the single RPS declaration that RetornarNotaTransmitir places in the lot. Under
        /// the XmlSerializer convention, each *Specified flag decides whether its optional element
        /// is written. Most flags here are tied to the value being positive, so zero amounts are
        /// left out. Aliquota is scaled by 100 (0.05 becomes 5), but AliquotaSpecified and
        /// ValorIssSpecified are false, so neither is written.
        /// </summary>
        private tcDeclaracaoPrestacaoServico RetornarListRps(NFSETransmitir dados)
        {
            // Each Retido* flag is 1 when the matching amount is positive and 2 otherwise. For
            // example, ValorPis 12.50 gives RetidoPis 1 and writes both elements, while 0 gives
            // RetidoPis 2 with neither written. ExigibilidadeISS is the enum's GetHashCode result
            // passed through Convert.ToSByte, which throws OverflowException outside -128..127.
            // The RPS series "RPS", type 1, status 1 and IncentivoFiscal 2 are fixed.
            return new tcDeclaracaoPrestacaoServico
            {
               InfDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico
               {
                  Competencia = dados.DataCompetencia,
                  Prestador = new tcIdentificacaoPrestador
                  {
                     CpfCnpj = RetornarCpfCnpj(dados.Prestador.CPFCNPJ),
                     InscricaoMunicipal = dados.Prestador.IM
                  },
                  Tomador = RetornarTomador(dados),
                  Servico = new tcDadosServico
                  {
                     Valores = new tcValoresDeclaracaoServico
                     {
                        ValorServicos = dados.Servico.ValorServico,
                        Aliquota = dados.Servico.Aliquota * 100,
                        AliquotaSpecified = false,
                        AliquotaCofins = dados.Servico.AliquotaCofins,
                        AliquotaCofinsSpecified = dados.Servico.AliquotaCofins > 0,
                        AliquotaInss = dados.Servico.AliquotaInss,
                        AliquotaIr = dados.Servico.AliquotaIr,
                        AliquotaPis = dados.Servico.AliquotaPis,
                        AliquotaPisSpecified = dados.Servico.AliquotaPis > 0,
                        AliquotaCsll = dados.Servico.AliquotaCsll,
                        ValorDeducoes = dados.Servico.ValorDeducoes,
                        ValorDeducoesSpecified = dados.Servico.ValorDeducoes > 0,
                        OutrasRetencoes = dados.Servico.OutrasRetencoes,
                        DescontoCondicionado = dados.Servico.DescontoCondicionado,
                        AliquotaCpp = 0,
                        AliquotaTotTributos = 0,
                        DescontoIncondicionado = dados.Servico.DescontoIncondicionado,
                        RetidoCofins = (sbyte) (dados.Servico.ValorCofins > 0 ? 1 : 2),
                        RetidoCofinsSpecified = dados.Servico.ValorCofins > 0,
                        RetidoCpp = 0,
                        RetidoOutrasRetencoesSpecified = dados.Servico.OutrasRetencoes > 0,
                        RetidoPis = (sbyte) (dados.Servico.ValorPis > 0 ? 1 : 2),
                        RetidoPisSpecified = dados.Servico.ValorPis > 0,
                        ValorCofins = dados.Servico.ValorCofins,
                        ValorCofinsSpecified = dados.Servico.ValorCofins > 0,
                        ValorPis = dados.Servico.ValorPis,
                        ValorPisSpecified = dados.Servico.ValorPis > 0,
                        RetidoCsll = (sbyte) (dados.Servico.ValorCsll > 0 ? 1 : 2),
                        RetidoCsllSpecified = dados.Servico.ValorCsll > 0,
                        ValorCsllSpecified = dados.Servico.ValorCsll > 0,
                        ValorCsll = dados.Servico.ValorCsll,
                        RetidoInss = (sbyte) (dados.Servico.ValorInss > 0 ? 1 : 2),
                        RetidoInssSpecified = dados.Servico.ValorInss > 0,
                        ValorInss = dados.Servico.ValorInss,
                        ValorInssSpecified = dados.Servico.ValorInss > 0,
                        RetidoIr = (sbyte) (dados.Servico.ValorIr > 0 ? 1 : 2),
                        RetidoIrSpecified = dados.Servico.ValorIr > 0,
                        ValorIr = dados.Servico.ValorIr,
                        ValorIrSpecified = dados.Servico.ValorIr > 0,
                        RetidoOutrasRetencoes = (sbyte) (dados.Servico.OutrasRetencoes > 0 ? 1 : 2),
                        ValorCpp = 0,
                        ValorIss = dados.Servico.ValorIss,
                        ValorIssSpecified = false,
                        ValTotTributos = 0,
                        AliquotaCsllSpecified = dados.Servico.AliquotaCsll > 0,
                        AliquotaInssSpecified = dados.Servico.AliquotaInss > 0,
                        AliquotaIrSpecified = dados.Servico.AliquotaIr > 0,
                        OutrasRetencoesSpecified = dados.Servico.OutrasRetencoes > 0,
                        DescontoCondicionadoSpecified = dados.Servico.DescontoCondicionado > 0,
                        DescontoIncondicionadoSpecified = dados.Servico.DescontoIncondicionado > 0
                     },
                     IssRetido = (sbyte) (dados.Servico.IssRetido == Confirmacao.Sim ? 1 : 2),
                     Discriminacao = dados.Servico.Discriminacao,
                     CodigoMunicipio = dados.Tomador.CodigoMunicipio,
                     ExigibilidadeISS = Convert.ToSByte(dados.Servico.ExigibilidadeIss.GetHashCode()),
                     MunicipioIncidencia = dados.Servico.CodigoMunicipioPrestacaoServico,
                     ListaItensServico = RetornarServicos(dados),
                     CodigoTributacaoMunicipio = dados.Servico.CodigoTributacaoMunicipio,
                     ResponsavelRetencao = 1,
                     ResponsavelRetencaoSpecified = false
                  },
                  Rps = new tcInfRps
                  {
                     DataEmissao = dados.DataEmissao,
                     IdentificacaoRps = new tcIdentificacaoRps
                     {
                        Serie = "RPS",
                        Tipo = 1,
                        Numero = dados.Numero                                      
                     },
                     Status = 1
                  },
                  IncentivoFiscal = 2
               }
            };
        }

        /// <summary>
        /// Wraps exactly one RPS in a lot, so QuantidadeRps is fixed at 1. A null NumeroLote is
        /// sent as "1". The provider's CPF/CNPJ and IM appear both as requester and as lot owner,
        /// and Homologa is true only when the base Ambiente is Homologacao.
        /// </summary>
        private EnviarLoteRpsSincronoEnvio RetornarNotaTransmitir(NFSETransmitir dados)
        {
            return new EnviarLoteRpsSincronoEnvio
            {
               IdentificacaoRequerente = new tcIdentificacaoRequerente
               {
                  CpfCnpj = RetornarCpfCnpj(dados.Prestador.CPFCNPJ),
                  Senha = dados.Senha,
                  InscricaoMunicipal = dados.Prestador.IM,
                  Homologa = Ambiente == Ambiente.Homologacao
               },
               LoteRps = new tcLoteRps
               {
                  versao = "2.03",
                  QuantidadeRps = 1,                                   
                  NumeroLote = dados.NumeroLote ?? "1",
                  CpfCnpj = RetornarCpfCnpj(dados.Prestador.CPFCNPJ),
                  InscricaoMunicipal = dados.Prestador.IM,
                  ListaRps = new [] {RetornarListRps(dados)}
               }
            };
        }

        /// <summary>
        /// Throws NotSupportedException; Transmitir reads the reply through GetNFSERetorno instead.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Throws NotSupportedException; the transmit request is built by RetornarNotaTransmitir
        /// instead.
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Sets the names the base class uses for the service and its methods. Transmitir here
        /// calls the synchronous EnviarLoteRpsSincrono on the proxy rather than the method named in
        /// TrasmitirWebServiceMethodName.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "NFSeIntegracao";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        /// <summary>
        /// Uses EnderecoWsdl from the configuration when it is non-empty. A null configuration or
        /// an empty address falls back to the built-in endpoint.
        /// </summary>
        protected override string GetWsdl()
        {
            return string.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl) ? "https://marialva.iss.elotech.com.br/iss-ws/nfseService" : ConfiguracaoNFSe.EnderecoWsdl;
        }

        /// <summary>
        /// Throws NotSupportedException; Cancelar builds its request with RetornarNotaCacelar.
        /// </summary>
        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Throws NotSupportedException; Consultar builds its request with RetornarConsulta.
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// A null array gives an empty dictionary. Entries are keyed by Codigo with Dictionary.Add,
        /// so a repeated code throws ArgumentException and a null code throws
        /// ArgumentNullException.
        /// </summary>
        private Dictionary<string, string> LerMensagensRetorno(tcMensagemRetorno[] mensagens)
        {
            var mensagensRetorno = new Dictionary<string, string>();
            if (mensagens == null) return mensagensRetorno;
            mensagens.ToList().ForEach(x => mensagensRetorno.Add(x.Codigo, x.Mensagem));
            return mensagensRetorno;
        }

        /// <summary>
        /// A new proxy is created for every operation, with its Url taken from GetWsdl at call
        /// time.
        /// </summary>
        private NfsePortSoap11Service CriarWebService()
        {
            return new NfsePortSoap11Service {Url = GetWsdl()};
        }

        /// <summary>
        /// When Item is the NFS-e list, Protocolo is the ChaveAcesso of the first CompNfse and Xml
        /// is that entry's Xml. When Item is a message list, both are "". Any exception inside the
        /// try falls to the catch: a reply of another type, an empty CompNfse, or a repeated
        /// message code. The catch returns only the reply's ToString() as Xml and no Mensagens.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                EnviarLoteRpsSincronoResposta retorno = (EnviarLoteRpsSincronoResposta) webMethodReturn;
                return new NFSERetorno {Mensagens = TratarMensagens(retorno),
                                        Protocolo = retorno.Item is EnviarLoteRpsSincronoRespostaListaNfse ? (retorno.Item as EnviarLoteRpsSincronoRespostaListaNfse).CompNfse[0].Nfse.InfNfse.ChaveAcesso : "", 
                                        Xml = retorno.Item is EnviarLoteRpsSincronoRespostaListaNfse ? (retorno.Item as EnviarLoteRpsSincronoRespostaListaNfse).CompNfse[0].Xml : ""
                };
            }
            catch
            {
                return new NFSERetorno {Xml = webMethodReturn.ToString()};
            }
        }

        /// <summary>
        /// Reads messages from either of the two message-list shapes. Any other Item, including a
        /// successful NFS-e list, gives an empty dictionary. Repeated codes throw from Add, which
        /// GetNFSERetorno catches.
        /// </summary>
        private Dictionary<string, string> TratarMensagens(EnviarLoteRpsSincronoResposta retorno)
        {
            Dictionary<string, string> mensagensRetorno = new Dictionary<string, string>();
            if (retorno.Item is ListaMensagemRetorno)
                (retorno.Item as ListaMensagemRetorno).MensagemRetorno.ToList().ForEach(x => mensagensRetorno.Add(x.Codigo, x.Mensagem));

            else if (retorno.Item is ListaMensagemRetornoLote)
                (retorno.Item as ListaMensagemRetornoLote).MensagemRetorno.ToList().ForEach(x => mensagensRetorno.Add(x.Codigo, x.Mensagem));

            else
                return new Dictionary<string, string>();

            return mensagensRetorno.Any() ? mensagensRetorno : new Dictionary<string, string>();
        }

        /// <summary>
        /// Only the reply mapping sits inside a try, so SOAP or network failures from
        /// EnviarLoteRpsSincrono reach the caller.
        /// </summary>
        public override NFSERetorno Transmitir(NFSETransmitir dados)
        {
            var webService = CriarWebService();
            var resultado = webService.EnviarLoteRpsSincrono(RetornarNotaTransmitir(dados));
            return GetNFSERetorno(resultado);
        }

        /// <summary>
        /// Identifies the note to cancel by its number plus the provider's municipality, CPF/CNPJ
        /// and IM. dados.Protocolo is sent as ChaveAcesso, which matches the value Transmitir
        /// returns as Protocolo. CodigoCancelamento is fixed at 1.
        /// </summary>
        private CancelarNfseEnvio RetornarNotaCacelar(NFSECancelar dados)
        {
            return new CancelarNfseEnvio
            {
               IdentificacaoRequerente = new tcIdentificacaoRequerente
               {
                  CpfCnpj = RetornarCpfCnpj(dados.Prestador.CPFCNPJ),
                  Homologa = Ambiente == Ambiente.Homologacao,
                  InscricaoMunicipal = dados.Prestador.IM,
                  Senha = dados.Senha
               },
               Pedido = new tcPedidoCancelamento
               {
                  InfPedidoCancelamento = new tcInfPedidoCancelamento
                  {
                     ChaveAcesso = dados.Protocolo,
                     IdentificacaoNfse = new tcIdentificacaoNfse
                     {
                        CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                        CpfCnpj = RetornarCpfCnpj(dados.Prestador.CPFCNPJ),
                        InscricaoMunicipal = dados.Prestador.IM,
                        Numero = dados.Numero
                     },
                     CodigoCancelamento = 1
                  }
               }                 
            };
        }

        /// <summary>
        /// Mensagens are filled only for a ListaMensagemRetorno reply. Protocolo is the access key
        /// echoed back inside the cancellation confirmation, or "" for any other reply. The Xml
        /// comes from the base GetXml. This mapping has no try, so exceptions propagate.
        /// </summary>
        public override NFSERetorno Cancelar(NFSECancelar dados)
        {
            var webService = CriarWebService();
            var resultado = webService.CancelarNfse(RetornarNotaCacelar(dados));
            return new NFSERetorno
            {
               Mensagens = resultado.Item is ListaMensagemRetorno ? LerMensagensRetorno((resultado.Item as ListaMensagemRetorno).MensagemRetorno) : new Dictionary<string, string>(),
               Protocolo = resultado.Item is tcRetCancelamento ? (resultado.Item as tcRetCancelamento).NfseCancelamento.ConfirmacaoCancelamento.Pedido.InfPedidoCancelamento.ChaveAcesso : "",
               Xml = GetXml(resultado)
            };
        }

        /// <summary>
        /// Queries by lot number: dados.Lote should match the NumeroLote sent at transmission,
        /// which defaults to "1".
        /// </summary>
        private ConsultarLoteRpsEnvio RetornarConsulta(NFSEConsultar dados)
        {
            return new ConsultarLoteRpsEnvio
            {
                IdentificacaoRequerente = new tcIdentificacaoRequerente
                {
                    CpfCnpj = RetornarCpfCnpj(dados.Prestador.CPFCNPJ),
                    Homologa = Ambiente == Ambiente.Homologacao,
                    InscricaoMunicipal = dados.Prestador.IM,
                    Senha = dados.Senha
                },
                NumeroLote = dados.Lote
            };
        }

        /// <summary>
        /// Unlike Transmitir, Xml and Protocolo are null rather than "" when no NFS-e list comes
        /// back. Only the first CompNfse is read, and an empty array throws
        /// IndexOutOfRangeException, which is not caught here.
        /// </summary>
        public override NFSERetorno Consultar(NFSEConsultar dados)
        {
           var webService = CriarWebService();
           var resultado = webService.ConsultarLoteRps(RetornarConsulta(dados));
           return new NFSERetorno
           {
                Xml = resultado.Item is ConsultarLoteRpsRespostaListaNfse ? (resultado.Item as ConsultarLoteRpsRespostaListaNfse).CompNfse[0].Xml : null,
                Mensagens = resultado.Item is ListaMensagemRetorno ? LerMensagensRetorno((resultado.Item as ListaMensagemRetorno).MensagemRetorno) : new Dictionary<string, string>(),
                Protocolo = resultado.Item is ConsultarLoteRpsRespostaListaNfse ? (resultado.Item as ConsultarLoteRpsRespostaListaNfse).CompNfse[0].Nfse.InfNfse.ChaveAcesso : null
           };
        }        
    }
}
