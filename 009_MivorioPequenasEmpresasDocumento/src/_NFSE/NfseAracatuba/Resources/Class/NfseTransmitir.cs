/*
 * Object tree for the transmission XML. NotaNfseAracatuba serializes the NFSEARACATUBA instance
 * and renames that root to NFSE. The identification header carries competence month, year,
 * registration and layout version.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseAracatuba.Resources.Class
{
    public class NotaAracatuba
    {
        #region Construtores

        public NotaAracatuba()
        {
        }

        #endregion

        #region Propriedades publicas

        public NFSEARACATUBA NFSE { get; set; }

        #endregion
    }

    public class NFSEARACATUBA
    {
        #region Construtores

        public NFSEARACATUBA()
        {
        }

        #endregion

        #region Propriedades publicas

        public Identificacao IDENTIFICACAO { get; set; }

        /// <summary>
        /// Filled with exactly one NOTA per transmission.
        /// </summary>
        public NOTA[] NOTAS { get; set; }

        #endregion
    }

    public class Identificacao
    {
        #region Construtores

        public Identificacao()
        {
        }

        #endregion

        #region Propriedades publicas

        public int MESCOMP { get; set; }

        public int ANOCOMP { get; set; }

        public int INSCRICAO { get; set; }

        /// <summary>
        /// Set to the fixed layout version "1.00".
        /// </summary>
        public string VERSAO { get; set; }

        #endregion
    }
}
