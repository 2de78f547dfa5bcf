namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>
    /// A receivable (TBL_FINANCEIRO_TITULOS_ARECEBER) under the finance entities' name, as the bank return import reads the one of a
    /// settled instalment (its sale invoice, CodigoNotaFaturamento). Same table and columns as <see cref="BD.Tabelas.TituloReceber"/>.
    /// </summary>
    public class TituloReceber : BD.Tabelas.TituloReceber
    {
    }
}
