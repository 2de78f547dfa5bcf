namespace Mivorio.Empresarial.Dominio
{
    /// <summary>A product whose tax situation (CST) changed on an invoice, to be written to TBL_LOG_CST_NATUREZA.</summary>
    public class ListaLogCstMaterial
    {
        public int codigoMaterial { get; set; }
        public string cst { get; set; }
    }
}
