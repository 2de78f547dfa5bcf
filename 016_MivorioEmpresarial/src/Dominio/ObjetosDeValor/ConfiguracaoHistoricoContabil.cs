namespace Mivorio.Empresarial.Dominio.ObjetosDeValor
{
    /// <summary>
    /// What an accounting history adds to the text of an entry (TBL_CONTABIL_HISTORICO's X_DOCUMENTO,
    /// X_ENTIDADE, X_PARCELA, X_CHEQUE, X_REFERENTE, X_COMPLEMENTO), as the accounting entry screen
    /// composes the text.
    /// </summary>
    public class ConfiguracaoHistoricoContabil
    {
        public bool xDocumento { get; set; }
        public bool xEntidade { get; set; }
        public bool xParcela { get; set; }
        public bool xCheque { get; set; }
        public bool xReferente { get; set; }
        public bool xComplemento { get; set; }
    }
}
