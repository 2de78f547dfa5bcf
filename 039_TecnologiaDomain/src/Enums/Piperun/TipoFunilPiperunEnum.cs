/*
 * How a Piperun funnel is classified: positive negotiation, negative negotiation, or ignored.
 * Values start at zero.
 */
using System.ComponentModel.DataAnnotations;

namespace Tecnologia.Domain.Enums.Piperun
{
    public enum TipoFunilPiperunEnum
    {
        [Display(Name = "Negociação Positiva")]
        NegociacaoPositiva,

        [Display(Name = "Negociação Negativa")]
        NegociacaoNegativa,

        [Display(Name = "Ignorar")]
        Ignorar
    }
}
