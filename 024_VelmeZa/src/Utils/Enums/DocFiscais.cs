/*
 * Lists three document kinds, Nfe, Nfse and Cte, with fixed values 0, 1 and 2.
 */
namespace VelmeZa.Utils.Enums;

public enum DocFiscais
{
    Nfe = 0,
    Nfse = 1,
    Cte = 2
}
