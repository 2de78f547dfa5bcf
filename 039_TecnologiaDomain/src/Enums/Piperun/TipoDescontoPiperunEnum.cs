/*
 * Kinds of Piperun discount; the display names label Percentual as variable and Valor as fixed.
 */
using System.ComponentModel.DataAnnotations;

namespace Tecnologia.Domain.Enums.Piperun
{
    public enum TipoDescontoPiperunEnum
    {
        [Display(Name = "Variável")]
        Percentual,

        [Display(Name = "Fixo")]
        Valor
    }
}
