namespace Mivorio.Empresarial.Entities.Empresa.Enum
{
    /// <summary>Line of business of a company (CD_RAMO_ATIVIDADE); the members are those the callers name.</summary>
    public enum RamoAtividade
    {
        Comercio = 0,
        Importacao = 1,
        ComercioDeCombustiveis = 2,
        SetorPublico = 3,
        OrganizacoesInternacionais = 4
    }
}
