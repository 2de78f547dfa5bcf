/*
 * Piperun service kinds, numbered explicitly from 1, so the default value 0 matches no member.
 */
using System.ComponentModel.DataAnnotations;

namespace Tecnologia.Domain.Enums.Piperun
{
    public enum TipoServicoPiperunEnum
    {
        [Display(Name = "Recorrente")]
        Recorrente = 1,

        [Display(Name = "Variável")]
        Variavel = 2
    }
}
