/*
 * Reasons a Piperun opportunity import can fail, each paired with a Portuguese message in its
 * Display name. The members cover whole-record problems, missing company fields, missing person
 * fields, and checks on service values, dates and proposals. No explicit values are set, so each
 * member's number is its position counted from zero, and inserting or reordering members shifts
 * the numbers of all members after that point.
 */
using System.ComponentModel.DataAnnotations;

namespace Tecnologia.Domain.Enums.Piperun
{
    public enum TipoFalhaImportacaoPiperunEnum
    {
        /// <summary>
        /// CadastroInvalido is 0, AditivoInvalido is 1, and CompanyCityNull is 2.
        /// </summary>
        [Display(Name = "Oportunidade não possui informações de cliente válidas para importação")]
        CadastroInvalido,

        [Display(Name = "Contrato já possui aditivos posteriores a data de vigência do(s) serviço(s) a importar")]
        AditivoInvalido,

        [Display(Name = "O campo Cidade da empresa está nulo")]
        CompanyCityNull,

        [Display(Name = "O campo CNPJ da empresa está nulo")]
        CompanyCnpjNull,

        [Display(Name = "O campo Nome da empresa está nulo")]
        CompanyNameNull,

        [Display(Name = "O campo Nome da empresa inválido")]
        CompanyNameIsInvalid,

        [Display(Name = "O campo CEP da empresa está nulo")]
        CompanyAddressPostalCodeNull,

        [Display(Name = "O campo Bairro da empresa está nulo")]
        CompanyDistrictNull,

        [Display(Name = "O campo Endereço da empresa está nulo")]
        CompanyAddressNull,

        [Display(Name = "O campo Empresa está nulo")]
        CompanyNull,

        /// <summary>
        /// Person field checks start here at value 10 and run through PersonNull at 16.
        /// </summary>
        [Display(Name = "O campo Cidade da pessoa está nulo")]
        PersonCityNull,

        [Display(Name = "O campo CPF da pessoa está nulo")]
        PersonCpfNull,

        [Display(Name = "O campo Nome da pessoa está nulo")]
        PersonNameNull,

        [Display(Name = "O campo CEP da pessoa está nulo")]
        PersonAddressPostalCodeNull,

        [Display(Name = "O campo Bairro da pessoa está nulo")]
        PersonDistrictNull,

        [Display(Name = "O campo Endereço da pessoa está nulo")]
        PersonAddressNull,

        [Display(Name = "O campo Pessoa está nulo")]
        PersonNull,

        [Display(Name = "O campo valor dos serviços da oportunidade está nulo")]
        DiscountValueGreaterThan100,

        [Display(Name = "O campo data da entrada do serviço MRR da oportunidade está nulo")]
        DateMmrInvalid,

        [Display(Name = "O campo data da entrada do serviço P&S da oportunidade está nulo")]
        DatePsInvalid,

        /// <summary>
        /// Last member, with value 20.
        /// </summary>
        [Display(Name = "Oportunidade não possui propostas com o Status 'Aprovado' ou 'Assinado'")]
        InvalidProposals
    }
}
