namespace Mivorio.Empresarial.Negocios.Fcp.Enum
{
    /// <summary>The document whose item the FCP values are written to.</summary>
    public enum OrigemLancamento
    {
        Pedido = 1,
        NotaFaturamento = 2,
        OutrasNotas = 3,
        Orcamento = 4,
    }
}
