/*
 * A plain holder that pairs a service name with its URL.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class {
    public class Wsdl {
        public string ServiceName { get; set; }
        public string Url { get; set; }
    }
}
