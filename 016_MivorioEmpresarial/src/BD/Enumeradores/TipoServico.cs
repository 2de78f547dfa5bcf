namespace Mivorio.Empresarial.BD.Enumeradores
{
    /// <summary>
    /// Kind of data sent to Syn; IntegracaoBase sends its number as the layout group
    /// (grupoLayout). The members are those the Syn services of 032 pass.
    /// </summary>
    public enum TipoServico
    {
        NotaSaida = 1,
        Entrada = 2,
        NotasEntrada = 3,
        OutrasNotasEmitidas = 4,
        Nfce = 5,
        Cfe = 6,
        CTE = 7,
        Pdv = 8,
        LancamentoContabil = 9,
        PlanoConta = 10,
        Inventario = 11,
        IntegrarDuplicataApagar = 12,
        Duplicata_A_Receber = 13
    }
}
