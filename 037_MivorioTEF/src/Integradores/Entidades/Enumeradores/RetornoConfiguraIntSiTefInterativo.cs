/*
 * Names the integer results of the library's configuration call. The numbers are the library's own
 * and must not be renumbered, and 4 and 5 have no member here.
 */
namespace Mivorio.TEF.Integradores.Entidades.Enumeradores
{
    /// <summary>
    /// Return codes of the library's configuration call (ConfiguraIntSiTefInterativo).
    /// </summary>
    public enum RetornoConfiguraIntSiTefInterativo
    {
        Sucesso = 0,
        EnderecoIpInvalido = 1,
        CodigoLojaInvalido = 2,
        CodigoTerminalInvalido = 3,
        ErroInicializacaoTcpIp = 6,
        FaltaMemoria = 7,
        NaoEncontrouCliSiTef = 8,
        ConfiguracaoServidoresSitefExcedida = 9,
        ErroAcessoPastaCliSiTef = 10,
        DadosInvalidos = 11,
        ModoSeguroNaoAtivo = 12,
        CaminhoDllInvalido = 13
    }
}
