namespace Mivorio.Empresarial.Enumerador
{
    /// <summary>Which kind of issued document a reprint (ReimpressaoDanfeServico) or carrier check works on.</summary>
    public enum TipoNota
    {
        NotaFiscal = 1,
        OutrasNotas = 2,
        NFS = 3
    }
}
