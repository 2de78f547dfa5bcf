namespace Mivorio.Empresarial.Utilitarios.Enums.Financeiro.Cadastro.FormaPagamento
{
    /// <summary>Kind of a payment method (TBL_FORMAS_PAGAMENTO.CD_TIPO_PAGAMENTO: 0 cash, 1 instalments).</summary>
    public enum ETipoPagamento
    {
        AVista = 0,
        APrazo = 1
    }
}
