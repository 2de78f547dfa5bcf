using System.ComponentModel;

namespace Mivorio.Empresarial.Utilitarios.Enums.Faturamento
{
    /// <summary>The provider's Simples Nacional situation (NR_SIMPLES_NACIONAL of the NFS-e settings).</summary>
    public enum ENFSeSimplesNacional
    {
        [Description("Não optante")]
        NaoOptante = 1,

        [Description("Optante - Microempreendedor Individual (MEI)")]
        OptanteMei = 2,

        [Description("Optante - Microempresa ou Empresa de Pequeno Porte (ME/EPP)")]
        OptanteMeEpp = 3,

        [Description("Equiparação ao Simples Nacional")]
        EquiparacaoSimplesNacional = 4
    }

    /// <summary>The Simples Nacional annex of the provider's activity (NR_SIMPLES_NACIONAL_ATIVIDADE of the NFS-e settings).</summary>
    public enum ENFSeSimplesNacionalAtividade
    {
        [Description("Anexo I - Comércio")]
        Comercio = 1,

        [Description("Anexo II - Indústria")]
        Industria = 2,

        [Description("Anexo III - Serviços")]
        ServicosAnexoIII = 3,

        [Description("Anexo IV - Serviços")]
        ServicosAnexoIV = 4,

        [Description("Anexo V - Serviços")]
        ServicosAnexoV = 5
    }

    /// <summary>The kind of document behind an adjustment (deduction/reduction) of the ISSQN base (NR_TIPO_AJUSTE of a service note).</summary>
    public enum ENFSeTipoAjusteBaseCalculo
    {
        [Description("Alimentação e bebidas/frigobar")]
        AlimentacaoBebidas = 1,

        [Description("Materiais")]
        Materiais = 2,

        [Description("Produção externa")]
        ProducaoExterna = 3,

        [Description("Reembolso de despesas")]
        ReembolsoDespesas = 4,

        [Description("Repasse consorciado")]
        RepasseConsorciado = 5,

        [Description("Repasse plano de saúde")]
        RepassePlanoSaude = 6,

        [Description("Serviços")]
        Servicos = 7,

        [Description("Subempreitada de mão de obra")]
        SubempreitadaMaoObra = 8,

        [Description("Outras deduções")]
        Outras = 99
    }
}
