namespace Mivorio.Empresarial.Entities.Cte.CTeImpostos
{
    /// <summary>
    /// The IBS/CBS group of a CT-e's taxes (tax reform), named by its XML tags: the CST and tax
    /// classification, and the optional gIBSCBS group with the base and the state, municipal and CBS parts.
    /// frm_Importar_CTe turns it into the IBS/CBS columns of the imported entry.
    /// </summary>
    public class IBSCBSInfo
    {
        public string CST { get; set; }
        public string cClassTrib { get; set; }
        public GIBSCBSInfo gIBSCBS { get; set; }
    }

    /// <summary>The gIBSCBS group: the calculation base and the state, municipal and CBS groups.</summary>
    public class GIBSCBSInfo
    {
        public decimal? vBC { get; set; }
        public GIBSUFInfo gIBSUF { get; set; }
        public GIBSMunInfo gIBSMun { get; set; }
        public GCBSInfo gCBS { get; set; }
    }

    /// <summary>The state IBS: rate, optional rate reduction and value.</summary>
    public class GIBSUFInfo
    {
        public decimal? pIBSUF { get; set; }
        public GRedInfo gRed { get; set; }
        public decimal? vIBSUF { get; set; }
    }

    /// <summary>The municipal IBS: rate, optional rate reduction and value.</summary>
    public class GIBSMunInfo
    {
        public decimal? pIBSMun { get; set; }
        public GRedInfo gRed { get; set; }
        public decimal? vIBSMun { get; set; }
    }

    /// <summary>The CBS: rate, optional rate reduction and value.</summary>
    public class GCBSInfo
    {
        public decimal? pCBS { get; set; }
        public GRedInfo gRed { get; set; }
        public decimal? vCBS { get; set; }
    }

    /// <summary>A rate reduction: the reduction percentage and the effective rate after it.</summary>
    public class GRedInfo
    {
        public decimal? pRedAliq { get; set; }
        public decimal? pAliqEfet { get; set; }
    }
}
