using System;
using System.IO;
using System.Xml.Serialization;

namespace calviFen.Utils
{
    public static class XmlUtils
    {
        /// <summary>
        /// Reads the XML text into an object of the given type with the XmlSerializer.
        /// </summary>
        public static object Deserializar(string xml, Type tipo)
        {
            using (var leitor = new StringReader(xml))
            {
                return new XmlSerializer(tipo).Deserialize(leitor);
            }
        }
    }
}
