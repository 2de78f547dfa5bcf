namespace Mivorio.Empresarial.Entities.Materiais.Enumeradores
{
    /// <summary>
    /// A material's origin for TalroLix (TBL_MATERIAIS.NR_ORIGEM_MERCADORIA_TALROLIX), as the material screen's combo lists it:
    /// 0 national, 1 foreign, 2 exported without leaving the country.
    /// </summary>
    public enum OrigemMercadoriaTalroLix
    {
        Nacional = 0,
        Estrangeira = 1,
        ExportadasSemSaidaTerritorioNacional = 2
    }
}
