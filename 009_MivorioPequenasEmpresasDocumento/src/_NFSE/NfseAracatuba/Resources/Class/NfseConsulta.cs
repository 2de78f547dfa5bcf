/*
 * Object tree for the query XML, identifying a lote by the prestador's registration and its
 * integer lote number; the ConsultaNfse root is renamed to NFSE when serialized.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseAracatuba.Resources.Class
{
    public class NfseConsulta
    {
        #region Properties

        public ConsultaNfse NFSE { get; set; }

        #endregion

    }

    public class ConsultaNfse
    {
        #region Properties

        public IdentificacaoConsulta IDENTIFICACAO { get; set; }

        #endregion
    }

    public class IdentificacaoConsulta
    {
        #region Properties

        public int INSCRICAO { get; set; }

        public int LOTE { get; set; }

        #endregion
    }
}
