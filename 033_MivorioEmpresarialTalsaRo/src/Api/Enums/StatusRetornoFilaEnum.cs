/*
 * Queue return statuses numbered 1 to 8, each with a Display name used for presentation.
 */
using System.ComponentModel.DataAnnotations;

namespace Mivorio.Empresarial.TalsaRo.Api.Enums
{
    public enum StatusRetornoFilaEnum
    {
        /// <summary>
        /// The member is named Emitir but is displayed as "Emitida".
        /// </summary>
        [Display(Name = "Emitida")]
        Emitir = 1,

        [Display(Name = "Cancelada")]
        Cancelada = 2,

        [Display(Name = "Em Processamento")]
        EmProcessamento = 3,

        [Display(Name = "Rejeitada")]
        Rejeitada = 4,

        [Display(Name = "Inutilizada")]
        Inutilizada = 5,

        [Display(Name = "Substituida")]
        Substituida = 6,

        [Display(Name = "Erro")]
        Erro = 7,

        [Display(Name = "Retorno Não Configurado")]
        RetornoNaoConfigurado = 8
    }
}
