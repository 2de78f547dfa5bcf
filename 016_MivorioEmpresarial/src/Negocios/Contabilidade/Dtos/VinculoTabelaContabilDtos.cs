namespace Mivorio.Empresarial.Negocios.Contabilidade.Dtos
{
    /// <summary>A stock nature (TBL_CME) and the accounting table the branch links to it, as the link screen lists it.</summary>
    public class NaturezaVinculoDto
    {
        public int CodigoNatureza { get; set; }
        public string DescricaoNatureza { get; set; }
        public string St { get; set; }
        public string Operacao { get; set; }
        public string CfopDufContrib { get; set; }
        public string CfopFufContrib { get; set; }
        public bool IcmsContribuinte { get; set; }
        public string CfopDufNaoContrib { get; set; }
        public string CfopFufNaoContrib { get; set; }
        public int? CodigoTabelaVinculada { get; set; }
        /// <summary>The link was changed on the screen and is to be saved.</summary>
        public bool IsAlterado { get; set; }
    }

    /// <summary>An accounting table (TBL_CONTABIL_TABELA_CONTABIL) the link screen offers.</summary>
    public class TabelaContabilVinculoDto
    {
        public int CodigoTabelaContabil { get; set; }
        public string DescricaoTabelaContabil { get; set; }
    }
}
