namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>
    /// A payable title (TBL_FINANCEIRO_TITULOS_APAGAR).
    /// </summary>
    public class FinanceiroTitulosAPagar
    {
        public int cdLancamento { get; set; }
        public string nrDocumento { get; set; }
    }
}
