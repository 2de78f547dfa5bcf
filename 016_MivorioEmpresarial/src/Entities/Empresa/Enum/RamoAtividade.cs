namespace Mivorio.Empresarial.Entities.Empresa.Enum
{
    /// <summary>Line of business of a company (CD_RAMO_ATIVIDADE); the members are those the callers name.</summary>
    public enum RamoAtividade
    {
        Comercio = 0,
        Importacao = 1,
        ComercioDeCombustiveis = 2,
        SetorPublico = 3,
        OrganizacoesInternacionais = 4,

        /// <summary>
        /// A border TalroLix shop: 13 is its code in 026's company type list (frm_Empresa's cmb_Tipo_Empresa, NR_TIPO_EMPRESA
        /// "13 - TalroLix de Fronteira"); the simplified sale screen hides the tax value panels for it.
        /// </summary>
        TALROLIX = 13
    }
}
