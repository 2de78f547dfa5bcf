namespace Mivorio.Empresarial.Negocios.Contabilidade.Enum
{
    /// <summary>
    /// The document a cost split line belongs to (TBL_CUSTOS_DESDOBRADOS.CD_ORIGEM); the split screen
    /// gets it as its Tag from the calling screen.
    /// </summary>
    public enum OrigemCustosDesdobramentosEnum
    {
        NotasFiscaisEntrada = 1,
        NotasFiscais = 2,
        OutrasNotas = 7,
        ContaAReceber = 4,
        CaixaPequenoMovimentacao = 5,
        BaixaTitulos = 10,
        BaixaTitulosAReceber = 11,
        OrdensServico = 18,
        OrdensServicoCapa = 8,
        OrdensProducao = 17,
        OutrasNotasEntrada = 24,
        NotaFiscalRapida = 25,
        TituloPagarParcela = 14,
        TituloReceberParcela = 15,
        OrdensCompra = 19,
        OrdensCompraItem = 20,
        NotasFiscaisServico = 23,
        NotasFiscaisEntradaCapa = 40,
    }
}
