namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>A collection wallet (TBL_FINANCEIRO_CARTEIRA).</summary>
    public class Carteira
    {
        public int Codigo { get; set; }
        public string Descricao { get; set; }
    }
}
