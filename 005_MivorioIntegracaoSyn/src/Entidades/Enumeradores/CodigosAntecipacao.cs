/*
 * Numeric code sets used by the integration's entities and results. Every member has an explicit
 * value, so reordering members or inserting new ones changes no existing number, and each new
 * member needs its own value. Several sets have gaps, and in some of them 0 names no member. That
 * matters because an enum field never assigned holds 0.
 */
namespace Mivorio.IntegracaoSyn.Entidades.Enumeradores
{
    /// <summary>
    /// Contiguous values 0 to 6. Because the set starts at 0, an unset field equals the first
    /// member.
    /// </summary>
    public enum CodigosAntecipacao
    {
        SubstituicaoTributariaInformadaPeloSubstituto = 0,
        PagamentoSubstituicaoEfetuadaPeloDestinatario = 1,
        AntecipacaoTributariaEfetuadaPeloDestinatarioComComplementacao = 2,
        AntecipacaoTributariaComMargemValorAgregadoEfetuadaPeloDestinatarioSemEncerrarTributacao = 3,
        AntecipacaoTributariaComMargemValorAgregadoEfetuadaPeloDestinatarioEncerrandoTributacao = 4,
        SubstituicaoTributariaInternaMotivadaRegimeEspecialTributacao = 5,
        IcmsPagoImpostacao = 6
    }

    /// <summary>
    /// Five-digit codes from 11400 to 11409; 11402, 11403 and 11405 are unassigned. An unset value
    /// is 0, which matches no member.
    /// </summary>
    public enum CodigosOperacoes
    {
        EntradasSaidasOutras = 11400,
        EntradasPetroleoEnergia = 11401,
        IcmsStTributariaDevolucao = 11404,
        IcmStTributariaRessarcimento = 11406,
        IcmStTributariaPagamentosAntecipados = 11407,
        IcmStTributariaRepasseCombustivel = 11408,
        IcmStTributariaOutrosCreditos = 11409
    }

    /// <summary>
    /// Values 0 to 5 and then 9 for Outras; 6, 7 and 8 have no member.
    /// </summary>
    public enum IndicadorNaturezaFrete
    {
        OperacaoVendaPeloVendedor = 0,
        OperacaoVendaPeloAdquirinte = 1,
        OperacaoCompraProdutosGeradoresDeCredito = 2,
        OperacaoCompraProdutosNaoGeradoresDeCredito = 3,
        TransferenciaProdutoAcabado = 4,
        TransferenciaProdutoEmElacaboracao = 5,
        Outras = 9
    }

    /// <summary>
    /// Falha is 0, so an unset status reads as failure.
    /// </summary>
    public enum StatusRequisicao
    {
        Falha = 0,
        Sucesso = 1
    }

    /// <summary>
    /// Values 1 to 19 and then 33 to 61; 20 to 32 are unassigned, and there is no member for 0.
    /// Produto.DaconTipoApuracao uses this type, so leaving it unset yields an unnamed 0.
    /// </summary>
    public enum TipoApuracaoDacon
    {
        ReceitaTributariaAliquotaZero = 1,
        ReceitaTributariaAliquotaZeroMonofasica = 2,
        ReceitaDeVendasDeBensDoAtivoPermanente = 3,
        ReceitaSemIncidenciaDaContribuicaoExportacao = 4,
        ReceitaIsentaDemaisReceitasSemIncidenciaDaContribuicao = 5,
        ReceitaComSuspensaoDaContribuicao = 6,
        ReceitaRevendaDecorrenteDeOperacoesSujeitasSubstituicaoTributaria = 7,
        ReceitaTributadaPeloRetPatrimonioDeAfetacao = 8,
        AliquotasDiferenciadas = 9,
        AliquotasPorUnidadeDeMedidaDeProduto = 10,
        SubstituicaoPelaNaoOcorrenciaDoFatoGeradorPresumido = 11,
        CreditosPresumidosMedicamentos = 12,
        CreditosAdmitidosNoRegimeCumulativo = 13,
        PagoPeloSubstitutoTributario = 14,
        OutrasDeducoes = 15,
        SubstitutoTributarioAliquotasDiferenciadas = 16,
        SubstitutoTributarioAliquotasPorUnidadeDeMedidaDeProduto = 17,
        ContribuicaoAPagarRetidaDeCooperados = 18,
        ContribuicaoAPagarDeScp = 19,
        CreditosCalculadosAliquotasDiferenciadas = 33,
        CreditosCalculadosPorUnidadeDeMedidaDeProduto = 34,
        CreditosDaAtividadeDeTransporteDeCargasAliquota = 35,
        CreditoPresumidoRelativoAEstoqueDeAbertura = 36,
        CreditosDaAtividadeImobiliaria = 37,
        OutrosCreditosADescontar = 38,
        CalculadosAliquotaAtividadeAgroindustrial099A456 = 39,
        CalculadosAliquotaAtivividadeAgroindustrial05775A266 = 40,
        CreditosApuradosEmbalagens = 41,
        NaoEntraNaDaconEDeduzDaBaseDeCalculo = 42,
        CalculadosSobreInsumosDeOrigemAnimal = 43,
        CalculadosSobreInsumosDeOrigemVegetal = 44,
        EntradaDeduzNaDaconSaidaAliquotaZero = 45,
        EntradaDeduzNaDaconSaidaAliquotaZeroMonofasico = 46,
        EntradaBensParaRevendaSaidaDebitoNormal = 47,
        EntradaBensUtilizadosInsumoSaidaDebitoNormal = 48,
        EntradaServicosUtilizadosInsumoSaidaDebitoNormal = 49,
        EntradaEnergiaSaidaDebitoNormal = 50,
        EntradaSemCreditoSaidaAliquotaZero = 51,
        EntradaSemCreditoSaidaAliquotaZeroMonofasico = 52,
        EntradaArmazenagemEFreteSaidaDebitoNormal = 53,
        EntradaArrendamentoMercantilSaidaDebitoNormal = 54,

        EntradaOutrosCreditosSaidaDebitoNormal = 55,
        EntradaAlugueisDePrediosSaidaDebitoNormal = 56,
        EntradaAlugueisDeMaquinasEEquipamentosSaidaDebitoNormal = 57,
        EntradaSemCreditoSaidaComSuspensaoDaContribuicao = 58,
        EntradaSemCreditoSaidaDebitoNormal = 59,
        EntradaCreditoPresumidoOrigemAnimalSaidaDebitoNormal = 60,
        EntradaCreditoPresumidoOrigemVegetalSaidaDebitoNormal = 61
    }

    /// <summary>
    /// Only 1 and 2 exist. PlanoContaContabil.TipoContaContabil left unset is 0, which is neither.
    /// </summary>
    public enum TipoContaContabil
    {
        Sintetica = 1,
        Analitica = 2
    }

    /// <summary>
    /// Value 3 is unassigned. Pessoa fixes its TipoFornecedor to Normal.
    /// </summary>
    public enum TipoFornecedor
    {
        Normal = 0,
        SimplesNacional = 1,
        Mei = 2,
        LucroReal = 4,
        LucroPresumido = 5
    }

    /// <summary>
    /// Icms is 1 and Iss is 2; 0 has no member.
    /// </summary>
    public enum TipoImposto
    {
        Icms = 1,
        Iss = 2
    }

    /// <summary>
    /// Values 1 to 4, used by Pessoa.TipoInscricaoFederal; 0 has no member.
    /// </summary>
    public enum TipoInscricaoFederal
    {
        Cpf = 1,
        Cnpj = 2,
        Cei = 3,
        Outros = 4
    }

    /// <summary>
    /// Values 0 and 1, then 9 for SemPagamento; 2 to 8 are unassigned.
    /// </summary>
    public enum TipoPagamento
    {
        AVista = 0,
        APrazo = 1,
        SemPagamento = 9
    }
}
