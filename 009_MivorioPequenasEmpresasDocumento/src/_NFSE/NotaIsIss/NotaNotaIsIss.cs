/*
 * Builds, signs and sends the XML requests of a municipal NFS-e web service: transmitting a lot
 * with one RPS, cancelling a note, and querying a lot by its protocol. The base class
 * NotaEletronicaServico drives each call through the overrides at the end. InitializeParameters
 * names the service and its methods, the GetWebMethodParams methods produce the single XML
 * argument, and GetReturnTrasmitir and GetNFSERetorno read the replies. To transmit, the lot is
 * assembled from NFSETransmitir, signed, and sent. The protocol in the reply is stored back into
 * NFSETransmitir.Protocolo, and ConsultarLoteRps is polled with it. NFSETransmitir, Certificado,
 * Ambiente and Xml are state shared with the base class.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaIsIss.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaIsIss
{
internal sealed class NotaNotaIsIss : NotaEletronicaServico
{
public NotaNotaIsIss(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente) { }

/// <summary>
/// Polls ConsultarLoteRps at most twice, with a delay argument of 0 on the first pass and 12000 ms
/// on the second. The loop ends as soon as Situacao reaches 3 or 4, and the last reply is returned
/// even if the lot is still 1 or 2.
/// </summary>
private ConsultarLoteRpsResposta AguardarProcessamentoLote(string protocolo)
{
int tentativas = 0;
ConsultarLoteRpsResposta result = null;
do
{
////O serviço da cidade de vitoria é demorado para processar o lote, são indicados uma espera.
result = ThreadUtils.WaitAndExecute(() => XmlUtils.Deserializar<ConsultarLoteRpsResposta>(GetWebService().ExecuteMethod<string>("ConsultarLoteRps", this.GetXmlConsultarSituacaoLoteRpsEnvio(protocolo))), tentativas == 0 ? 0 : 12000);
// Trace: tentativas is 0, so the first call has no delay and tentativas becomes 1. If Situacao is
// 2, a second call follows with 12000 and tentativas becomes 2, which stops the loop whatever the
// answer.
tentativas++;
}
//SITUAÇÃO DO LOTE DE RPS
//  1 – Não Recebido
//  2 – Não Processado
//  3 – Processado com Erro
//  4 – Processado com Sucesso
while (result.Situacao < 3 && tentativas < 2);
return result;
}

/// <summary>
/// QuantidadeRps is fixed at 1 to match the single-element array returned by GetListaRps.
/// </summary>
private string GetXmlEnviarLoteRpsEnvio()
{
var loteRpsEnvio = new EnviarLoteRpsEnvio
{
//O atributo Id do tcLoteRps possui um tipo TIdLote, de acordo com o XSD TiposNFe_v03.xsd, não pode começar com números,
//então, ou ele não pode ser incluído, ou deve ser iniciado em seu valor com algo que não seja número. Default: "lote"
LoteRps = new tcLoteRps
{
Id = "lote",
versao = "2.01",
QuantidadeRps = 1,
NumeroLote = NFSETransmitir.Serie + NFSETransmitir.Numero,
CpfCnpj = new tcCpfCnpj { Item = NFSETransmitir.Prestador.CPFCNPJ },
InscricaoMunicipal = NFSETransmitir.Prestador.IM,
ListaRps = GetListaRps()
}
};

////Assinando todos os nós de assinatura primeiro pois RPS precisa estar assinado para assinatura do tcLoteRps.
loteRpsEnvio.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(loteRpsEnvio.LoteRps.ListaRps[0], loteRpsEnvio.LoteRps.ListaRps[0].InfDeclaracaoPrestacaoServico.Rps.Id, Certificado);
// Each signature references an Id attribute: the RPS signature references the RPS Id, and the lot
// signature references "lote".
loteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(loteRpsEnvio, loteRpsEnvio.LoteRps.Id, Certificado);

return GetXml(loteRpsEnvio);
}

/// <summary>
/// Used both by the polling loop and by the Consultar path. It reads only Protocolo and Prestador
/// from NFSETransmitir.
/// </summary>
private string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
{
var consultarLoteRpsEnvio = new ConsultarLoteRpsEnvio
{
Protocolo = protocolo,
Prestador = new tcIdentificacaoPrestador
{
CpfCnpj = new tcCpfCnpj { Item = NFSETransmitir.Prestador.CPFCNPJ },
InscricaoMunicipal = NFSETransmitir.Prestador.IM
}
};
return GetXml(consultarLoteRpsEnvio);
}

/// <summary>
/// The cancellation Id is "cancelamento" plus the note number, so note 123 gives "cancelamento123".
/// The Pedido signature references that Id.
/// </summary>
private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
{
var cancelarNfseEnvio = new CancelarNfseEnvio
{
Pedido = new tcPedidoCancelamento
{
InfPedidoCancelamento = new tcInfPedidoCancelamento
{
Id = "cancelamento" + dados.Numero,
CodigoCancelamento = 1, //CÓDIGO DE CANCELAMENTO: 1 — ERRO EMISSÃO; 2 — SERVIÇO NÃO PRESTADO
CodigoCancelamentoSpecified = true,
IdentificacaoNfse = new tcIdentificacaoNfse
{
CpfCnpj = new tcCpfCnpj { Item = dados.Prestador.CPFCNPJ },
InscricaoMunicipal = dados.Prestador.IM,
CodigoMunicipio = dados.Prestador.CodigoMunicipio,
Numero = dados.Numero
}
}
}
};
cancelarNfseEnvio.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(cancelarNfseEnvio.Pedido, cancelarNfseEnvio.Pedido.InfPedidoCancelamento.Id, Certificado);

return GetXml(cancelarNfseEnvio);
}

/// <summary>
/// EnviarLoteRpsResposta is a choice type, so ItemsElementName and Items are parallel arrays. The
/// protocol is taken from the position where Protocolo appears, or becomes an empty string if it is
/// absent. A null reply leaves the stored protocol unchanged.
/// </summary>
private string GetProtocolo(object webMethodReturn)
{
try
{
if (webMethodReturn != null)
{
var retorno = XmlUtils.Deserializar<EnviarLoteRpsResposta>(webMethodReturn.ToString());
var index = Array.IndexOf(retorno.ItemsElementName, ItemsChoiceType3.Protocolo);
this.NFSETransmitir.Protocolo = index != -1 ? retorno.Items[index].ToString() : String.Empty;
}
return NFSETransmitir.Protocolo;
}
catch
{
// Any failure while reading the reply is rethrown with the raw reply text as the message.
throw new Exception(webMethodReturn.ToString());
}
}

private string GetConsultarLoteRpsEnvio(string protocolo)
{
var consultarLoteRpsEnvio = new ConsultarLoteRpsEnvio
{
Prestador = new tcIdentificacaoPrestador
{
CpfCnpj = new tcCpfCnpj { Item = NFSETransmitir.Prestador.CPFCNPJ },
InscricaoMunicipal = NFSETransmitir.Prestador.IM
},
Protocolo = protocolo
};
return GetXml(consultarLoteRpsEnvio);
}

/// <summary>
/// Builds one RPS whose Id is "rps" + Numero + Serie, with Tipo 1. DataEmissao and Competencia are
/// rebuilt from date parts down to the second, which drops any fraction of a second and leaves the
/// Kind unspecified.
/// </summary>
private tcDeclaracaoPrestacaoServico[] GetListaRps()
{
return new[] {
new tcDeclaracaoPrestacaoServico
{
InfDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico
{
//Identificação do RPS
Rps = new tcInfRps
{
Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
IdentificacaoRps = new tcIdentificacaoRps
{
Numero = NFSETransmitir.Numero,
Serie = NFSETransmitir.Serie,
Tipo = 1
},
Status = (sbyte)NFSETransmitir.Status,
DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second)
},
OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
IncentivoFiscal = (sbyte)NFSETransmitir.IncentivadorCultural,
RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
Servico = GetServico(),
Prestador = GetPrestador(),
Tomador = GetTomador(),
Competencia = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second)
}
}
};
}

/// <summary>
/// The tomador's document is sent only when it is non-empty and parses to a positive long.
/// long.Parse throws on text that is not a number. More than 11 characters selects Cnpj, so 14
/// digits gives Cnpj and 11 gives Cpf.
/// </summary>
private tcDadosTomador GetTomador()
{
var tomador = new tcDadosTomador
{
RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
IdentificacaoTomador = new tcIdentificacaoTomador
{
CpfCnpj = NFSETransmitir.Tomador.CPFCNPJ != "" && long.Parse(NFSETransmitir.Tomador.CPFCNPJ) > 0 ? new tcCpfCnpj
{
Item = NFSETransmitir.Tomador.CPFCNPJ != "" && long.Parse(NFSETransmitir.Tomador.CPFCNPJ) > 0 ? NFSETransmitir.Tomador.CPFCNPJ : null,
ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
} : null,
InscricaoMunicipal = GetInscricaoMunicipalTomador()
},
Endereco = new tcEndereco
{
Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
Numero = NFSETransmitir.Tomador.Endereco.Numero,
Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
Cep = NFSETransmitir.Tomador.Endereco.CEP.ToString(),
CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
Uf = NFSETransmitir.Tomador.Endereco.UF,
CodigoPais = NFSETransmitir.Tomador.Endereco.UF == "EX" ? NFSETransmitir.Tomador.Endereco.CodigoPais.ToString().PadLeft(4, '0')
: NFSETransmitir.Tomador.Endereco.CodigoPais == 0 || NFSETransmitir.Tomador.CodigoMunicipio != 9999999 ? null
: NFSETransmitir.Tomador.Endereco.CodigoPais.ToString()
},
Contato = new tcContato
{
Telefone = NFSETransmitir.Tomador.Telefone,
Email = NFSETransmitir.Tomador.Email
}
};
return tomador;
}

/// <summary>
/// The tomador's municipal registration is sent only when the tomador's address municipality equals
/// the prestador's; otherwise it is null.
/// </summary>
private string GetInscricaoMunicipalTomador()
{
return NFSETransmitir.Tomador.Endereco.CodigoMunicipio == NFSETransmitir.Prestador.CodigoMunicipio ? NFSETransmitir.Tomador.IM : null;
}

private tcIdentificacaoPrestador GetPrestador()
{
return new tcIdentificacaoPrestador
{
CpfCnpj = new tcCpfCnpj { Item = NFSETransmitir.Prestador.CPFCNPJ },
InscricaoMunicipal = NFSETransmitir.Prestador.IM
};
}

/// <summary>
/// Monetary values use decimal.Round with two places, which rounds midpoints to even, so 10.125
/// becomes 10.12. Aliquota is passed unrounded. The Specified flags are forced true, so these
/// elements are serialized even when zero.
/// </summary>
private tcDadosServico GetServico()
{
return new tcDadosServico
{
CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
CodigoCnae = NFSETransmitir.Servico.CodigoCnae, //Opcional
CodigoCnaeSpecified = true,
Discriminacao = NFSETransmitir.Servico.Discriminacao,
ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio, //Opcional
Valores = new tcValoresDeclaracaoServico
{
ValorServicos = decimal.Round(NFSETransmitir.Servico.ValorServico, 2),
ValorDeducoes = decimal.Round(NFSETransmitir.Servico.ValorDeducoes, 2),
ValorDeducoesSpecified = true,//Opcional
ValorPis = decimal.Round(NFSETransmitir.Servico.ValorPis, 2),
ValorPisSpecified = true,//Opcional
ValorCofins = decimal.Round(NFSETransmitir.Servico.ValorCofins, 2),
ValorCofinsSpecified = true,//Opcional
ValorInss = decimal.Round(NFSETransmitir.Servico.ValorInss, 2),
ValorInssSpecified = true,//Opcional
ValorIr = decimal.Round(NFSETransmitir.Servico.ValorIr, 2),
ValorIrSpecified = true,//Opcional
ValorCsll = decimal.Round(NFSETransmitir.Servico.ValorCsll, 2),
ValorCsllSpecified = true,//Opcional
OutrasRetencoes = decimal.Round(NFSETransmitir.Servico.OutrasRetencoes, 2),
OutrasRetencoesSpecified = true,//Opcional
ValorIss = decimal.Round(NFSETransmitir.Servico.ValorIss, 2),
ValorIssSpecified = true, //Opcional
Aliquota = NFSETransmitir.Servico.Aliquota, //Opcional
AliquotaSpecified = true, //Opcional
DescontoIncondicionado = decimal.Round(NFSETransmitir.Servico.DescontoIncondicionado, 2)//Opcional
},
IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
ExigibilidadeISS = (sbyte)NFSETransmitir.Servico.ExigibilidadeIss,
NumeroProcesso = NFSETransmitir.Servico.NumeroProcesso, //Opcional
MunicipioIncidencia = RegraMunicipioIncidencia(),
MunicipioIncidenciaSpecified = true //Opcional
};
}

/// <summary>
/// For ExigibilidadeIss 1, 6 and 7, the prestador's municipality is used unless it is 0, and then
/// the tomador's CodigoMunicipio is used. Every other value uses the prestador's municipality.
/// </summary>
private int RegraMunicipioIncidencia()
{
switch ((byte)NFSETransmitir.Servico.ExigibilidadeIss)
{
case 1:
case 6:
case 7: return NFSETransmitir.Prestador.CodigoMunicipio != 0 ? NFSETransmitir.Prestador.CodigoMunicipio : NFSETransmitir.Tomador.CodigoMunicipio;
default: return NFSETransmitir.Prestador.CodigoMunicipio;
}
}

/// <summary>
/// An error list becomes a dictionary keyed by Codigo, holding the message and its correction on
/// two lines. Dictionary.Add throws on a repeated code. A note list or a cancellation stores the
/// raw reply in Xml and returns an empty dictionary.
/// </summary>
private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
{
var mensagens = new Dictionary<string, string>();
var itens = GetItens(webMethodReturn.ToString());
if (itens is ListaMensagemRetorno)
foreach (var msg in ((ListaMensagemRetorno)itens).MensagemRetorno.ToList())
mensagens.Add(msg.Codigo, String.Format("{0}{2}Correção: {1}", msg.Mensagem, msg.Correcao, Environment.NewLine));
else if (itens is ConsultarLoteRpsRespostaListaNfse || itens is tcCancelamentoNfse)
Xml = webMethodReturn.ToString();
return mensagens;
}

/// <summary>
/// Picks the reply type by searching the raw text for an element name, in order, and the first
/// match wins. Any other text is read as ConsultarLoteRpsResposta, and its Item is returned.
/// </summary>
private object GetItens(string xmlWebMethodReturn)
{
if (xmlWebMethodReturn.Contains("ConsultarLoteRpsRespostaListaNfse"))
return XmlUtils.Deserializar<ConsultarLoteRpsRespostaListaNfse>(xmlWebMethodReturn);
else if (xmlWebMethodReturn.Contains("CancelarNfseResposta"))
return XmlUtils.Deserializar<CancelarNfseResposta>(xmlWebMethodReturn).Item;
else if (xmlWebMethodReturn.Contains("ListaMensagemRetorno"))
return XmlUtils.Deserializar<ListaMensagemRetorno>(xmlWebMethodReturn);
else
return XmlUtils.Deserializar<ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item;
}

/// <summary>
/// The base class uses these names to choose which web method each operation calls.
/// </summary>
protected override void InitializeParameters()
{
ServiceName = "NotaFiscalService";
TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
CancelarWebServiceMethodName = "CancelarNfse";
ConsultarWebServiceMethodName = "ConsultarLoteRps";
}

/// <summary>
/// Selects the production or homologation endpoint from Ambiente.
/// </summary>
protected override string GetWsdl()
{
return Ambiente == Ambiente.Producao ?
    "https://wsnfse.vitoria.es.gov.br/producao/NotaFiscalService.asmx?WSDL" :
    "https://wsnfse.vitoria.es.gov.br/homologacao/NotaFiscalService.asmx?WSDL";
}

/// <summary>
/// Transmission returns only after the polling finishes. The result is the serialized Item of the
/// last query, with the two embedded schema resources passed to GetXml.
/// </summary>
protected override object GetReturnTrasmitir(object webMethodReturn)
{
var protocolo = GetProtocolo(webMethodReturn);
var resposta = AguardarProcessamentoLote(protocolo);
return GetXml(resposta.Item, Properties.Resources.IsIss_nfse, Properties.Resources.IsIss_xmldsig_core_schema20020212);
}

protected override object[] GetWebMethodParamsTransmitir()
{
return new object[] { GetXmlEnviarLoteRpsEnvio() };
}

protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
{
return new object[] { GetXmlCancelarNfseEnvio(dados) };
}

/// <summary>
/// A query can run without a previous transmission, so NFSETransmitir is created if needed to hold
/// the protocol and prestador that the request builder reads.
/// </summary>
protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
{
if (NFSETransmitir == null) NFSETransmitir = new NFSETransmitir();
NFSETransmitir.Protocolo = dados.Protocolo;
NFSETransmitir.Prestador = dados.Prestador;
return new object[] { GetXmlConsultarSituacaoLoteRpsEnvio(NFSETransmitir.Protocolo) };
}

/// <summary>
/// If the messages cannot be built, for example when a code is repeated, the returned object
/// carries only the raw Xml. Protocolo is an empty string when NFSETransmitir is null.
/// </summary>
protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
{
try
{
return new NFSERetorno()
{
Mensagens = GetMensagensRetorno(webMethodReturn),
Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
Xml = webMethodReturn.ToString()
};
}
catch(Exception)
{
return new NFSERetorno()
{
Xml = webMethodReturn.ToString()
};
}
}
}
}
