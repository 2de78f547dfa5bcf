/*
 * Service-note provider that bypasses the base class's generic WSDL flow and calls a generated
 * SOAP client directly, overriding Transmitir, Cancelar and Consultar. Each operation maps the
 * caller's data into a client request type and invokes one client method, whose error list lands
 * in the shared retornoNota field. It then converts the reply and the errors into an NFSERetorno.
 * The endpoint is fixed at construction from the environment. Transmitir keeps its input in
 * NFSETransmitir, which Consultar later reads for the simples rate.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using System;
using System.Collections.Generic;
using System.IO;
using System.Security.Cryptography.X509Certificates;
using System.Xml.Serialization;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Net.Endereco;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Extensions;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.SisNfe;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.WsSisNfeProducao;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe
{
    sealed class NotaSisNfe : NotaEletronicaServico
    {
        private WebService referenceWebService;
        private tcEstruturaDescricaoErros[] retornoNota;
        private readonly Ambiente _ambiente;

        public NotaSisNfe(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
            // _ambiente must be set before GetUrlWebService reads it. The base constructor's
            // InitializeParameters call runs earlier still, while _ambiente is unset.
            _ambiente = ambiente;
            referenceWebService = new global::Mivorio.PequenasEmpresas.DocumentosEletronicos.WsSisNfeProducao.WebService();
            // Each client call replaces this array through its out parameter.
            retornoNota = new tcEstruturaDescricaoErros[10];
            GetUrlWebService();
        }

        private WebService GetUrlWebService()
        {
            // Ambiente.Homologacao selects the test endpoint; any other value selects production.
            referenceWebService.Url = _ambiente == Ambiente.Homologacao ? "http://homologacao.bauru.sp.gov.br/nfe_ws/?wsdl" : "http://webservice.bauru.sp.gov.br/nfe/Default.asmx?wsdl";
            return referenceWebService;
        }

        /// <summary>
        /// Builds the issue request from NFSETransmitir, which must already be set. In valor and
        /// base, dots become commas, so "150.75" becomes "150,75". The rate is multiplied by 100,
        /// and the service item loses its dots before integer parsing, so "14.01" becomes 1401. The
        /// emission date is sent twice: as strings in the rps fields and as integers in the emissao
        /// fields.
        /// </summary>
        private tcDescricaoRps GetDescricaoRps()
        {
            tcDescricaoRps Rps = new tcDescricaoRps
            {
                aliquota_simples = ((NFSETransmitir.Servico.Aliquota * 100)).ToString(),
                ccm = NFSETransmitir.Prestador.IM,
                cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                senha = NFSETransmitir.Senha,
                servico = Convert.ToInt32(NFSETransmitir.Servico.ItemListaServico.ToString().Replace(".", "")),
                valor = NFSETransmitir.Servico.ValorServico.ToString().Replace(".", ","),
                @base = NFSETransmitir.Servico.BaseCalculo.ToString().Replace(".", ","),
                descricaoNF = NFSETransmitir.Servico.Discriminacao,
                tipo_obra = "2",

                tomador_cnpj = NFSETransmitir.Tomador.CPFCNPJ,
                tomador_email = NFSETransmitir.Tomador.Email,
                tomador_ie = NFSETransmitir.Tomador.IE,
                tomador_im = NFSETransmitir.Tomador.IM,
                tomador_razao = NFSETransmitir.Tomador.RazaoSocial,
                tomador_fantasia = NFSETransmitir.Tomador.NomeFantasia,
                tomador_endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                tomador_numero = NFSETransmitir.Tomador.Endereco.Numero,
                tomador_complemento = NFSETransmitir.Tomador.Endereco.Complemento,
                tomador_bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                tomador_CEP = NFSETransmitir.Tomador.Endereco.CEP,
                tomador_cod_cidade = NFSETransmitir.Tomador.Endereco.CodigoMunicipio.ToString(),
                tomador_fone = NFSETransmitir.Tomador.Telefone,

                rps_num = NFSETransmitir.Numero,
                rps_serie = NFSETransmitir.Serie,
                rps_dia = NFSETransmitir.DataEmissao.Day.ToString(),
                rps_mes = NFSETransmitir.DataEmissao.Month.ToString(),
                rps_ano = NFSETransmitir.DataEmissao.Year.ToString(),

                dia_emissao = Convert.ToDateTime(NFSETransmitir.DataEmissao).Day,
                mes_emissao = Convert.ToDateTime(NFSETransmitir.DataEmissao).Month,
                ano_emissao = Convert.ToDateTime(NFSETransmitir.DataEmissao).Year,

                cofins = NFSETransmitir.Servico.ValorCofins.ToString(),
                inss = NFSETransmitir.Servico.ValorInss.ToString(),
                retencao_iss = NFSETransmitir.Servico.ValorIssRetido.ToString(),
                pis = NFSETransmitir.Servico.ValorPis.ToString(),
                csll = NFSETransmitir.Servico.ValorCsll.ToString(),
                irrf = NFSETransmitir.Servico.ValorIr.ToString()
            };
            // CodigoTributacaoMunicipio values "0" to "3" map to the client's situacao codes; any
            // other value leaves situacao unset.
            if (NFSETransmitir.Servico.CodigoTributacaoMunicipio == "0")
                Rps.situacao = "tp";
            else if (NFSETransmitir.Servico.CodigoTributacaoMunicipio == "1")
                Rps.situacao = "tt";
            else if (NFSETransmitir.Servico.CodigoTributacaoMunicipio == "2")
                Rps.situacao = "is";
            else if (NFSETransmitir.Servico.CodigoTributacaoMunicipio == "3")
                Rps.situacao = "im";

            // UF "EX" gives type 5. Otherwise, a document longer than 11 characters (a 14-digit
            // CNPJ rather than an 11-digit CPF) gives 3 when the municipality code is 3506003 and
            // 4 elsewhere. A document of 11 characters or fewer gives 2.
            if (NFSETransmitir.Tomador.Endereco.UF == "EX")
            {
                Rps.tomador_tipo = 5;
            }
            else
            {
                if (NFSETransmitir.Tomador.CPFCNPJ.Length > 11)
                {
                    if (NFSETransmitir.Tomador.Endereco.CodigoMunicipio == 3506003)
                        Rps.tomador_tipo = 3;
                    else
                        Rps.tomador_tipo = 4;
                }
                else
                    Rps.tomador_tipo = 2;
            }
            return Rps;
        }

        /// <summary>
        /// Convert.ToInt32 turns a null IM or Numero into 0 and throws FormatException on
        /// non-numeric text, so both must be plain digits.
        /// </summary>
        private tcDadosCancelaNota GetDadosCancelaNota(NFSECancelar dados)
        {
            tcDadosCancelaNota Rps = new tcDadosCancelaNota
            {
                ccm = Convert.ToInt32(dados.Prestador.IM),
                cnpj = dados.Prestador.CPFCNPJ,
                senha = dados.Senha,
                nota = Convert.ToInt32(dados.Numero),
                motivo = dados.MotivoCancelamento
            };
            return Rps;
        }

        /// <summary>
        /// aliquota_simples comes from the last Transmitir on this instance, not from dados; with
        /// no earlier Transmitir, the null-conditional chain leaves it null.
        /// </summary>
        private tcDadosPrestador GetDadosConsultaNota(NFSEConsultar dados)
        {
            tcDadosPrestador Rps = new tcDadosPrestador
            {
                ccm = Convert.ToInt32(dados.Prestador.IM),
                cnpj = dados.Prestador.CPFCNPJ,
                senha = dados.Senha,
                aliquota_simples = (NFSETransmitir?.Servico.Aliquota * 100)?.ToString(),
                idSisLegado = dados.identificacaoRps.Numero
            };
            return Rps;
        }

        /// <summary>
        /// Both branches build the same result: messages from the first error entry, the client's
        /// xml text, and an empty Protocolo.
        /// </summary>
        private NFSERetorno GetNFSERetorno(tcRetornoNota retornoWs, tcEstruturaDescricaoErros[] retorno)
        {
            try
            {
                var retornoNFSe = new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(retorno),
                    Protocolo = "",
                    Xml = retornoWs.xml,
                };
                return retornoNFSe;
            }
            catch
            {
                var retornoNFSe = new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(retorno),
                    Protocolo = "",
                    Xml = retornoWs.xml
                };
                return retornoNFSe;
            }
        }

        /// <summary>
        /// Serializes the returned tcDadosNota with XmlSerializer. A null reply gives an empty Xml
        /// string but still carries the error messages. Any exception yields a bare NFSERetorno
        /// whose Mensagens is the empty dictionary from its constructor.
        /// </summary>
        private NFSERetorno GetNFSEConsultaRetorno(tcDadosNota retornoWs, tcEstruturaDescricaoErros[] retorno)
        {
            try
            {
                var xml = new StringWriter();
                if (retornoWs != null) new XmlSerializer(typeof(tcDadosNota)).Serialize(xml, retornoWs);
                var retornoNFSe = new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(retorno),
                    Protocolo = "",
                    Xml = xml.ToString(),
                };
                return retornoNFSe;
            }
            catch
            {
                var retornoNFSe = new NFSERetorno
                {

                };
                return retornoNFSe;
            }
        }

        /// <summary>
        /// Only the first error entry is kept, keyed by its id, so three errors still produce one
        /// message. A null or empty array gives an empty dictionary.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(tcEstruturaDescricaoErros[] retorno)
        {
            var mensagens = new Dictionary<string, string>();
            if (retorno != null && retorno.Length > 0)
                mensagens.Add(retorno[0].id, retorno[0].DescricaoErro);
            return mensagens;
        }

        /// <summary>
        /// These hooks are stubs. InitializeParameters runs from the base constructor and does
        /// nothing. The others are not reached by this class's own Transmitir, Cancelar and
        /// Consultar, which call the client directly.
        /// </summary>
        protected override void InitializeParameters()
        {

        }

        protected override string GetWsdl()
        {
            return String.Empty;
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

        /// <summary>
        /// Stores dados first because GetDescricaoRps reads NFSETransmitir. Unlike the base
        /// Transmitir, no existing Protocolo is checked, so each call asks the client to generate a
        /// note.
        /// </summary>
        public override NFSERetorno Transmitir(NFSETransmitir dados)
        {
            NFSETransmitir = dados;
            var retornoWs = referenceWebService.GerarNota(GetDescricaoRps(), out retornoNota);
            return GetNFSERetorno(retornoWs, retornoNota);
        }

        public override NFSERetorno Cancelar(NFSECancelar dados)
        {
            // Cancel replies use the same converter as issue replies, so only the first error and
            // the returned xml reach the caller.
            var retornoWs = referenceWebService.CancelarNota(GetDadosCancelaNota(dados), out retornoNota);
            return GetNFSERetorno(retornoWs, retornoNota);
        }

        public override NFSERetorno Consultar(NFSEConsultar dados)
        {
            // Passes the literal 1 as the client's second argument. The reply is a note-data
            // object, which is why it uses the separate query converter.
            var retornoWs = referenceWebService.ConsultarNotaPrestador(GetDadosConsultaNota(dados), 1, out retornoNota);
            return GetNFSEConsultaRetorno(retornoWs, retornoNota);
        }
    }
}
