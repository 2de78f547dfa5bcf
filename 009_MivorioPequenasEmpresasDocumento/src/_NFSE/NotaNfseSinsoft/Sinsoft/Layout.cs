// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaNfseSinsoft.Sinsoft
{
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// Each request class here has the same five string properties. Header and data travel as
        /// XML text in nfseCabecMsg and nfseDadosMsg, next to Username, Password and Prefeitura.
        /// </summary>
        public string nfseCabecMsg { get; set; }
        public string nfseDadosMsg { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
        public string Prefeitura { get; set; }
    }
    public partial class ConsultarNfseRpsEnvio
    {
        /// <summary>
        /// Same shape as CancelarNfseEnvio; only the class, and so the operation, differs.
        /// </summary>
        public string nfseCabecMsg { get; set; }
        public string nfseDadosMsg { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
        public string Prefeitura { get; set; }
    }
    public partial class GerarNfseEnvio
    {
        /// <summary>
        /// INFSeservice.GerarNfse takes this class as its only argument.
        /// </summary>
        public string nfseCabecMsg { get; set; }
        public string nfseDadosMsg { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
        public string Prefeitura { get; set; }
    }
}
