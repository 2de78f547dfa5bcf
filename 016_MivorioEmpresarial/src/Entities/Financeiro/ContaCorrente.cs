namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>A bank account or cash register (TBL_FINANCEIRO_CONTA_CORRENTE).</summary>
    public class ContaCorrente
    {
        public int Codigo { get; set; }
        public string Descricao { get; set; }
        public int? CodigoEntidade { get; set; }
    }
}
