namespace Mivorio.Empresarial.BD.Enumeradores
{
    /// <summary>
    /// The states by their abbreviation (UF) as an NF-e writes them, valued by the state's IBGE code: the
    /// number stored in NR_UF_ORIGEM (the fuel's state of origin). The NF-e import parses the XML's
    /// abbreviation to this code.
    /// </summary>
    public enum EstadosNFeEnum
    {
        RO = 11,
        AC = 12,
        AM = 13,
        RR = 14,
        PA = 15,
        AP = 16,
        TO = 17,
        MA = 21,
        PI = 22,
        CE = 23,
        RN = 24,
        PB = 25,
        PE = 26,
        AL = 27,
        SE = 28,
        BA = 29,
        MG = 31,
        ES = 32,
        RJ = 33,
        SP = 35,
        PR = 41,
        SC = 42,
        RS = 43,
        MS = 50,
        MT = 51,
        GO = 52,
        DF = 53
    }
}
