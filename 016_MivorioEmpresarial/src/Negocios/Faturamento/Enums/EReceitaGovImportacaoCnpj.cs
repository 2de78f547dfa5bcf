namespace Mivorio.Empresarial.Negocios.Faturamento.Enums
{
    /// <summary>Where the registration screens look up a CNPJ to import a customer or supplier.</summary>
    public enum EReceitaGovImportacaoCnpj
    {
        ReceitaFederal = 1,
        SefazRS = 2
    }
}
