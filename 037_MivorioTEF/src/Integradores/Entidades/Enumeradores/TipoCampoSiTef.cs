/*
 * Names integer field codes; each member's explicit number is the code itself, so declaration
 * order carries no meaning.
 */
namespace Mivorio.TEF.Integradores.Entidades.Enumeradores {
    /// <summary>
    /// Casting an unlisted integer to this type still succeeds but matches no member.
    /// </summary>
    public enum TipoCampoSiTef {
        ReciboTransacao = 121,
        BandeiraSitef = 132,
        NumeroCartao = 2021,
        NomeCartao = 1003,
        VencimentoCartao = 1002,
        BandeiraCartao = 156,
        Nsu = 133,
        NsuHost = 134,
        DataTransacao = 515,
        CodigoSupervisor = 500,
        DocumentoTransacao = 516,
        CarteiraDigitalSelecionada = 107,
        NsuFepas = 4077
    }
}
