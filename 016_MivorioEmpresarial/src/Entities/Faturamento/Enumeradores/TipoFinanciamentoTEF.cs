namespace Mivorio.Empresarial.Entities.Faturamento.Enumeradores
{
    /// <summary>
    /// Financing (instalment) mode of a TEF payment, carried by Mivorio.TEF's DadosTransacao; no caller
    /// names a member yet.
    /// </summary>
    public enum TipoFinanciamentoTEF
    {
    }
}
