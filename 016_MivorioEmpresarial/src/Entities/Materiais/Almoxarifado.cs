namespace Mivorio.Empresarial.Entities.Materiais
{
    /// <summary>A warehouse of a company's branch (TBL_MATERIAIS_ALMOXARIFADO).</summary>
    public class Almoxarifado
    {
        public int Codigo { get; set; }
        public string Descricao { get; set; }
        public int CodigoEmpresa { get; set; }
        public int CodigoFilial { get; set; }
    }
}
