/*
 * Version choices, each displayed as its version number; their values are 0 and 1.
 */
using System.ComponentModel.DataAnnotations;

public enum VersaoSynEnum
{
    [Display(Name = "1.00")]
    Versao1_00,
    [Display(Name = "2.00")]
    Versao2_00
}
