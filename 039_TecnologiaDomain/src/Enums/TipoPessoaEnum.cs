/*
 * Person type, individual or legal entity, where ShortName gives the matching document type, Cpf
 * or Cnpj.
 */
using System.ComponentModel.DataAnnotations;

namespace Tecnologia.Domain.Enums
{
    public enum TipoPessoaEnum
    {
        [Display(Name = "Pessoa Física", ShortName = "Cpf")]
        Fisica,

        [Display(Name = "Pessoa Jurídica", ShortName = "Cnpj")]
        Juridica
    }
}
