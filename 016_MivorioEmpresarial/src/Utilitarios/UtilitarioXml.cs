using System.IO;
using System.Xml.Linq;

namespace Mivorio.Empresarial.Utilitarios
{
    /// <summary>XML helpers of the fiscal documents.</summary>
    public static class UtilitarioXml
    {
        /// <summary>The XML document stored as bytes (the encoding from its mark or declaration); null for no bytes.</summary>
        public static XDocument CarregarXmlDeBytes(byte[] conteudo)
        {
            if (conteudo == null || conteudo.Length == 0)
                return null;
            using (var fluxo = new MemoryStream(conteudo))
                return XDocument.Load(fluxo);
        }
    }
}
