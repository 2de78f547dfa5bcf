namespace Mivorio.Empresarial.Dominio.ObjetosDeValor.Financeiro
{
    /// <summary>What splitting a card (TEF) fee over cost centres needs: the entry, the fee, and the accounts it goes to.</summary>
    public class ParametrosDesdobrarTarifaTEF
    {
        public int codigoLancamento { get; set; }
        public decimal valorDesdobramento { get; set; }
        public int centroCusto { get; set; }
        public int contaGerencial { get; set; }
        public int contaCorrente { get; set; }
    }
}
