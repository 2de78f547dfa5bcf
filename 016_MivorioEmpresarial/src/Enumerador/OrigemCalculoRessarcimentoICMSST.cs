namespace Mivorio.Empresarial.Enumerador
{
    /// <summary>The kind of document an ICMS ST refund is calculated for.</summary>
    public enum OrigemCalculoRessarcimentoICMSST
    {
        /// <summary>A sales note (TBL_NOTAS_FATURAMENTO).</summary>
        paraNota = 1,

        /// <summary>An incoming other note (TBL_NOTAS_EMITIDAS, entry).</summary>
        paraOutrasEntradas = 2,

        /// <summary>An issued other note (TBL_NOTAS_EMITIDAS).</summary>
        OUTRAS_NOTAS = 3
    }
}
