/*
 * Object tree for the cancellation XML; NotaNfseAracatuba serializes the CancelarNfse instance and
 * renames its root to NFSE.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseAracatuba.Resources.Class
{
    public class NfseCancelar
    {
        #region Properties

        public CancelarNfse NFSE { get; set; }

        #endregion

    }

    public class CancelarNfse
    {
        #region Properties

        public IdentificacaoCancelamento IDENTIFICACAO { get; set; }

        #endregion
    }

    public class IdentificacaoCancelamento
    {
        #region Properties

        public int INSCRICAO { get; set; }

        /// <summary>
        /// Filled with the same note number as SEQUENCIA.
        /// </summary>
        public int LOTE { get; set; }

        public int SEQUENCIA { get; set; }

        public string OBSERVACAO { get; set; }

        #endregion
    }
}
