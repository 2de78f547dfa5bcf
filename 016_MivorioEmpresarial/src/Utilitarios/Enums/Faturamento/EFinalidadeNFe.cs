using System.ComponentModel;

namespace Mivorio.Empresarial.Utilitarios.Enums.Faturamento
{
    /// <summary>The purpose of an NF-e (finNFe, the note's NR_FINALIDADE_NFE), with the text the screens list.</summary>
    public enum EFinalidadeNFe
    {
        [Description("1 - NF-e Normal")]
        Normal = 1,

        [Description("2 - NF-e Complementar")]
        Complementar = 2,

        [Description("3 - NF-e de Ajuste")]
        Ajuste = 3,

        [Description("4 - Devolução de Mercadoria")]
        Devolucao = 4
    }
}
