namespace Mivorio.Empresarial.Utilitarios.Enums.Faturamento
{
    /// <summary>
    /// Status of an electronic invoice (CD_STATUS_NFE): the SEFAZ return code the program stores and
    /// compares (100 authorised, 101 cancelled, 103 batch received, 135 event registered, 301/302 denied
    /// for the issuer's or the recipient's tax irregularity), 0 while nothing was sent.
    /// </summary>
    public enum EStatusNfe
    {
        NaoEnviada = 0,
        /// <summary>The invoice was settled (the launch's Baixado, 2).</summary>
        Baixado = 2,
        Autorizada = 100,
        Cancelada = 101,
        Inutilizada = 102,
        Transmitida = 103,
        Denegada = 110,
        Cancelamento = 135,
        Denegada301 = 301,
        Denegada302 = 302
    }
}
