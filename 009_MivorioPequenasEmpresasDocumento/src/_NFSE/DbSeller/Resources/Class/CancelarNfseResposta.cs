/*
 * Gives XmlSerializer a shape for the CancelarNfseResposta root in namespace urn:DBSeller, and
 * wraps a CancelarNfseEnvio in a CancelarNfse holder.
 */
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DbSeller.Resources.Class
{
    [XmlRoot(ElementName = "CancelarNfseResposta", Namespace = "urn:DBSeller")]
    public class CancelarNfseResposta
    {
        /// <summary>
        /// Here the messages map to the ListaMensagemRetorno type, as in the error reply.
        /// </summary>
        [XmlElement(ElementName = "ListaMensagemRetorno", Namespace = "urn:DBSeller")]
        public ListaMensagemRetorno ListaMensagemRetorno { get; set; }
        /// <summary>
        /// Attributes in the xmlns namespace are namespace declarations, so this holds the xmlns:ii
        /// prefix declaration on the root element, not data.
        /// </summary>
        [XmlAttribute(AttributeName = "ii", Namespace = "http://www.w3.org/2000/xmlns/")]
        public string Ii { get; set; }
    }

    /// <summary>
    /// The backing field is exposed with no checks, so CancelarNfseEnvio stays null until set.
    /// </summary>
    public class CancelarNfse
    {

        private CancelarNfseEnvio CancelarNfseEnvioField;

        public CancelarNfseEnvio CancelarNfseEnvio
        {
            get
            {
                return this.CancelarNfseEnvioField;
            }
            set
            {
                this.CancelarNfseEnvioField = value;
            }
        }
    }

}
