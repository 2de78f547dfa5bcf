using System.Xml;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    internal partial class TransmitirNFe
    {
        /// <summary>
        /// Envia o lote (Xmls[2]) ao serviço NFeAutorizacao e guarda a resposta em Xmls[3]. Um
        /// cStat que não é de lote recebido (103), processado (104) ou autorizado (100) vai para
        /// Mensagens como "cStat - xMotivo".
        /// </summary>
        private object GetReturnTransmission()
        {
            var retorno = webService.ExecuteMethod<XmlNode>("nfeAutorizacaoLote", XmlUtils.GetXmlDocument(nfeRetorno.Xmls[2]).DocumentElement);
            nfeRetorno.Xmls.Add(3, retorno.OuterXml);
            var documento = retorno.ToXDocument();
            var cStat = documento.GetNodeValueNullable("cStat".ToXPathElement());
            if (cStat != "100" && cStat != "103" && cStat != "104")
                nfeRetorno.Mensagens.Add(cStat + " - " + documento.GetNodeValueNullable("xMotivo".ToXPathElement()));
            return retorno;
        }
    }
}
