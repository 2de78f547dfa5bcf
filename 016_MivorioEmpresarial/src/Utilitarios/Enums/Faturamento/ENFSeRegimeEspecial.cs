using System.ComponentModel;

namespace Mivorio.Empresarial.Utilitarios.Enums.Faturamento
{
    /// <summary>
    /// Special tax regime of the NFS-e provider (NFS-e settings), with the codes and texts of
    /// frm_NFSe_Configuracoes' regime list.
    /// </summary>
    public enum ENFSeRegimeEspecial
    {
        [Description("Microempresa municipal")]
        MicroempresaMunicipal = 1,

        [Description("Estimativa")]
        Estimativa = 2,

        [Description("Sociedade de profissionais")]
        SociedadeProfissionais = 3,

        [Description("Cooperativa")]
        Cooperativa = 4,

        [Description("Microempresário Individual (MEI)")]
        MicroempresarioIndividual = 5,

        [Description("Microempresário e Empresa de Pequeno Porte (ME EPP)")]
        MicroempresarioEmpresaPequenoPorte = 6,

        [Description("Optante pelo Simples Nacional")]
        OptanteSimplesNacional = 7
    }
}
