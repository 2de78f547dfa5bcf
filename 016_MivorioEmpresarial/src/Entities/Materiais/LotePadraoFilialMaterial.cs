namespace Mivorio.Empresarial.Entities.Materiais
{
    /// <summary>
    /// A material's default lot in a branch of a company, as the counter quote takes it when no lot is typed and the automatic
    /// lot search is off (MaterialRepositorio.BuscarLotePadraoFilialMaterial fills it; the lot itself is then read by CodigoLote).
    /// </summary>
    public class LotePadraoFilialMaterial
    {
        public int CodigoEmpresa { get; set; }
        public int CodigoFilial { get; set; }
        public int CodigoMaterial { get; set; }
        public int CodigoLote { get; set; }
    }
}
