/*
 * Turns a stored NF-e XML into the processed form a DANFE prints. A bare NFe root is wrapped in
 * nfeProc together with a protNFe, built from the protocol number and date saved on the matching
 * invoice row. The access key is read from infNFe's Id, and the invoice row must match both the
 * document number and that key. Any other root, or a bare NFe whose invoice row has no protocol
 * number, comes back unchanged.
 */
using System.IO;
using System.Linq;
using System.Xml.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.DadosConexao;

namespace Mivorio.Empresarial.Negocios.Danfe
{
    /// <summary>The NF-e XML as the DANFE prints it.</summary>
    public class DanfeServico
    {
        /// <summary>
        /// The NF-e schema namespace: every element looked up or created here must carry it, or
        /// Descendants finds nothing and the built tags fall outside the schema.
        /// </summary>
        private static readonly XNamespace Ns = "http://www.portalfiscal.inf.br/nfe";
        private readonly IRepositorioBase _repositorio;
        private readonly int _codigoUsuario;
        private readonly ConexaoDados _conexao;

        public DanfeServico(IRepositorioBase repositorio, int codigoUsuario, ConexaoDados conexao)
        {
            _repositorio = repositorio;
            _codigoUsuario = codigoUsuario;
            _conexao = conexao;
        }

        /// <summary>
        /// The signed NF-e with its authorisation: an XML without the protocol (no nfeProc) is wrapped in nfeProc with a protNFe built from the
        /// invoice of that number (TBL_NOTAS_FATURAMENTO.NR_PROTOCOLO_NFE, DT_PROTOCOLO_NFE); other XMLs come back as they are.
        /// </summary>
        public XDocument CorrigirXmlTagProtocoloNFe(byte[] xml, int numeroNota)
        {
            var documento = XDocument.Load(new MemoryStream(xml));
            if (documento.Root == null || documento.Root.Name.LocalName != "NFe")
                return documento;
            // The Id is "NFe" followed by the key; removing the prefix leaves the key. A missing
            // infNFe or Id gives an empty key.
            var chave = ((string)documento.Root.Descendants(Ns + "infNFe").FirstOrDefault()?.Attribute("Id") ?? "").Replace("NFe", "");
            using (var contexto = new BancoContexto())
            {
                var protocolo = contexto.Query<ProtocoloNota>("SELECT TOP 1 NR_PROTOCOLO_NFE AS Numero, DT_PROTOCOLO_NFE AS Data FROM TBL_NOTAS_FATURAMENTO WHERE NR_DOCUMENTO = @numero AND NR_CHAVE_NFE = @chave",
                    new DataParameter("numero", numeroNota), new DataParameter("chave", chave)).FirstOrDefault();
                // No matching row, or a row without a protocol number, leaves the XML as it was
                // loaded.
                if (protocolo?.Numero == null)
                    return documento;
                // The original root goes inside nfeProc unchanged. cStat 100 and its message are
                // fixed text, and dhRecbto stays empty when the stored protocol date is null.
                return new XDocument(new XElement(Ns + "nfeProc", new XAttribute("versao", "4.00"), documento.Root,
                    new XElement(Ns + "protNFe", new XAttribute("versao", "4.00"),
                        new XElement(Ns + "infProt", new XElement(Ns + "chNFe", chave), new XElement(Ns + "dhRecbto", protocolo.Data?.ToString("yyyy-MM-ddTHH:mm:sszzz")),
                            new XElement(Ns + "nProt", protocolo.Numero), new XElement(Ns + "cStat", "100"), new XElement(Ns + "xMotivo", "Autorizado o uso da NF-e")))));
            }
        }

        private class ProtocoloNota
        {
            public string Numero { get; set; }
            public System.DateTime? Data { get; set; }
        }
    }
}
