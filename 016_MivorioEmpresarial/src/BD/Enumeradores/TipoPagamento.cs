namespace Mivorio.Empresarial.BD.Enumeradores
{
    /// <summary>
    /// Kind of a payment term (CD_TIPO_PAGAMENTO of TBL_FINANCEIRO_FORMAS_PAGAMENTO). The numbers are those of the Syn payment kind
    /// (cash 0, term 1, none 9) that the services hand the value on as; a mixed term is sent as none.
    /// </summary>
    public enum TipoPagamento
    {
        Vista = 0,
        Prazo = 1,
        Misto = 9
    }
}
