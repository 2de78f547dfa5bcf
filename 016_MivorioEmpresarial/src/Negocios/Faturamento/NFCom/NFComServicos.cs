/*
 * Builds the NFCom XML of a sales invoice from its header row and its item rows, saves it in the
 * NFCom folder and records the key on the invoice; builds and saves the status query XML for a
 * key; and builds the DANFE-COM QR code text, stored on the other note that has that key. Both XML
 * builders share the folder helper and the namespace. The QR code service works apart from the XML
 * one and only needs the key, the environment and, in offline contingency, the certificate.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;

namespace Mivorio.Empresarial.Negocios.Faturamento.NFCom
{
    /// <summary>
    /// The NFCom (communication services invoice) XML of a sales invoice (TBL_NOTAS_FATURAMENTO and its items) and of its status query,
    /// kept under Arquivos\NFCom beside the program for the transmission; the invoice keeps the key (NR_CHAVE_NFE).
    /// </summary>
    public class NFComunicacaoServico
    {
        /// <summary>
        /// Every element of both XML documents is created in this namespace, so the serialized root
        /// declares it as the default namespace and the child elements carry no prefix.
        /// </summary>
        private static readonly XNamespace Ns = "http://www.portalfiscal.inf.br/nfcom";
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;

        public NFComunicacaoServico(int codigoEmpresa, int codigoFilial)
        {
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
        }

        /// <summary>
        /// Both XML builders write here. The path is rebuilt from the application base directory on
        /// each read, and CreateDirectory does nothing when the folder already exists, so callers
        /// can write without checking first.
        /// </summary>
        internal static string Pasta
        {
            get
            {
                var pasta = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Arquivos", "NFCom");
                Directory.CreateDirectory(pasta);
                return pasta;
            }
        }

        private static string Texto(IDictionary<string, object> linha, string coluna)
        {
            // A null row, a missing column, null and DBNull all give "", so the element is still
            // written, only empty. Values are formatted with the invariant culture, so a decimal
            // 12.5 is written "12.5", never "12,5".
            return linha != null && linha.TryGetValue(coluna, out var valor) && valor != null && valor != DBNull.Value ? Convert.ToString(valor, CultureInfo.InvariantCulture) : "";
        }

        /// <summary>Writes the invoice's NFCom XML ("Envio") as {key}-nfcom.xml and keeps the key on the invoice; returns the XML.</summary>
        public string GerarXmlNFCom(string chave, int codigoLancamento, string tipo, string ambiente, string dataHoraEmissao)
        {
            // One context serves both reads and the key update at the end.
            using (var contexto = new BancoContexto())
            {
                // The dynamic row is read as a column-name-to-value dictionary for Texto. When no
                // invoice has that code, FirstOrDefault gives null and every header field comes
                // out empty.
                var nota = (IDictionary<string, object>)contexto.Query<dynamic>("SELECT * FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = @codigo", new DataParameter("codigo", codigoLancamento)).FirstOrDefault();
                // The ORDER BY fixes the item order, and that order sets the nItem numbering
                // below.
                var itens = contexto.Query<dynamic>("SELECT * FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = @codigo ORDER BY CD_ITEM", new DataParameter("codigo", codigoLancamento))
                    .Cast<IDictionary<string, object>>().ToList();
                // nItem is the item's 1-based position in the list, not its CD_ITEM. For example,
                // items with CD_ITEM 3, 5 and 9 become nItem 1, 2 and 3. The total block repeats
                // the invoice's own stored values and is not summed from the det elements.
                var xml = new XElement(Ns + "NFCom",
                    new XElement(Ns + "infNFCom", new XAttribute("versao", "1.00"), new XAttribute("Id", "NFCom" + chave),
                        new XElement(Ns + "ide", new XElement(Ns + "tpAmb", ambiente), new XElement(Ns + "mod", "62"), new XElement(Ns + "nNF", Texto(nota, "NR_DOCUMENTO")),
                            new XElement(Ns + "dhEmi", dataHoraEmissao), new XElement(Ns + "tpEmis", "1"), new XElement(Ns + "finNFCom", "0")),
                        new XElement(Ns + "emit", new XElement(Ns + "cEmpresa", _codigoEmpresa), new XElement(Ns + "cFilial", _codigoFilial)),
                        new XElement(Ns + "dest", new XElement(Ns + "cDest", Texto(nota, "CD_CLIENTE"))),
                        itens.Select((item, i) => new XElement(Ns + "det", new XAttribute("nItem", i + 1),
                            new XElement(Ns + "prod", new XElement(Ns + "cProd", Texto(item, "CD_MATERIAL")), new XElement(Ns + "xProd", Texto(item, "DS_MATERIAL")),
                                new XElement(Ns + "uMed", Texto(item, "DS_UNIDADE")), new XElement(Ns + "qFaturada", Texto(item, "NR_QUANTIDADE")),
                                new XElement(Ns + "vItem", Texto(item, "VL_UNITARIO")), new XElement(Ns + "vProd", Texto(item, "VL_TOTAL"))))),
                        new XElement(Ns + "total", new XElement(Ns + "vProd", Texto(nota, "VL_MATERIAIS")), new XElement(Ns + "vNF", Texto(nota, "VL_TOTAL")))));
                // DisableFormatting drops indentation and line breaks, so the returned string is
                // the exact text written to the file.
                var texto = xml.ToString(SaveOptions.DisableFormatting);
                // The file name comes only from the key, so generating again for the same key
                // overwrites the earlier file.
                File.WriteAllText(Path.Combine(Pasta, chave + "-nfcom.xml"), texto, Encoding.UTF8);
                // The key is stored only after the file has been written. If the write throws, the
                // invoice keeps its previous key.
                contexto.Execute("UPDATE TBL_NOTAS_FATURAMENTO SET NR_CHAVE_NFE = @chave WHERE CD_LANCAMENTO = @codigo", new DataParameter("chave", chave), new DataParameter("codigo", codigoLancamento));
                return texto;
            }
        }

        /// <summary>Writes the NFCom status query (consSitNFCom) of the key as {key}-ped-sit.xml; returns the XML.</summary>
        public string GerarXmlConsultaNfcom(string pChaveNota, string pTpAmb)
        {
            // Nothing is read from the database. The request carries only the environment, the
            // fixed service name and the key.
            var texto = new XElement(Ns + "consSitNFCom", new XAttribute("versao", "1.00"), new XElement(Ns + "tpAmb", pTpAmb), new XElement(Ns + "xServ", "CONSULTAR"),
                new XElement(Ns + "chNFCom", pChaveNota)).ToString(SaveOptions.DisableFormatting);
            // The "-ped-sit" suffix keeps this file apart from the invoice XML of the same key in
            // the same folder.
            File.WriteAllText(Path.Combine(Pasta, pChaveNota + "-ped-sit.xml"), texto, Encoding.UTF8);
            return texto;
        }
    }

    /// <summary>
    /// The QR code text of the NFCom's DANFE-COM: the state portal's query address (the "UrlQrCodeNFCom" entry of the program's appSettings)
    /// with the key and the environment; in offline contingency it also carries the key's signature by the certificate. The other note
    /// (TBL_NOTAS_EMITIDAS of that key) keeps it (DS_QRCODE).
    /// </summary>
    public class NFComQrCodeServico
    {
        private readonly IRepositorioBase _repositorio;

        public NFComQrCodeServico(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        public string GerarQrCodeDanfe(string chave, int ambiente, ETipoEmissaoDFe tipoEmissao, string uf, X509Certificate2 certificado)
        {
            var endereco = Common.Http.ClienteApiJson.Endereco("UrlQrCodeNFCom");
            // The key and the environment go into the query string as given. For example,
            // environment 2 gives "...?chNFCom=<key>&tpAmb=2".
            var qrCode = $"{endereco}?chNFCom={chave}&tpAmb={ambiente}";
            // The signature is added only when both conditions hold. In normal emission, or
            // without a certificate, the text has no sign parameter. The UTF-8 bytes of the key
            // are signed with RSA, PKCS#1 v1.5 over SHA-1, and Base64-encoded.
            if (tipoEmissao == ETipoEmissaoDFe.ContingenciaOffLine && certificado != null)
                using (var rsa = certificado.GetRSAPrivateKey())
                    qrCode += "&sign=" + Convert.ToBase64String(rsa.SignData(Encoding.UTF8.GetBytes(chave), HashAlgorithmName.SHA1, RSASignaturePadding.Pkcs1));
            // This updates by key. When no TBL_NOTAS_EMITIDAS row has that key, nothing changes,
            // and the text is still returned.
            using (var contexto = new BancoContexto())
                contexto.Execute("UPDATE TBL_NOTAS_EMITIDAS SET DS_QRCODE = @qrcode WHERE NR_CHAVE_NFE = @chave", new DataParameter("qrcode", qrCode), new DataParameter("chave", chave));
            return qrCode;
        }
    }
}
