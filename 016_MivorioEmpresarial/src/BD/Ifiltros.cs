namespace Mivorio.Empresarial.BD
{
    /// <summary>
    /// The columns the Syn integration filters every document table by (company, branch, issue date,
    /// number and series); the document tables implement it.
    /// </summary>
    public interface Ifiltros
    {
        int CodigoEmpresa { get; }

        int CodigoFilial { get; }

        System.DateTime? DataEmissao { get; }

        string NumeroDocumento { get; }

        string CodigoSerieNota { get; }
    }
}
