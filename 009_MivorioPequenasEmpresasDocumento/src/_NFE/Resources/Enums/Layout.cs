// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums
{
    /// <summary>
    /// Every member has an explicit value and they are listed out of numeric order, so reordering
    /// them leaves the values unchanged.
    /// </summary>
    public enum CodigoSituacaoOperacao
    {
        CobradoSubstituicaoTributaria = 500,
        Imune = 300,
        Isencao = 103,
        IsencaoSimplesNacionalSubstituicaoTributaria = 203,
        NaoTributada = 400,
        SimplesNacionalComCreditoComCobrancaICMSST = 201,
        SimplesNacionalCredito = 101,
        SimplesNacionalSemCredito = 102,
        SimplesNacionalSemCreditoSubstituicaoTributaria = 202,
    }
    public enum CodigoSituacaoTributaria
    {
        Isenta = 40,
        IsentaSubstituicaoTributaria = 30,
        NaoTributada = 41,
        Outros = 90,
        ReducaoBaseCalculo = 20,
        ReducaoBaseCalculoSubstituicaoTributaria = 70,
        /// <summary>
        /// With no initializer this member takes the previous one's value plus one, so it is 71
        /// (after 70); moving it in the list changes its value.
        /// </summary>
        SubstituicaoTributaria,
        Suspensao = 50,
        /// <summary>
        /// Being zero, this is the value of any field of this type that was never set.
        /// </summary>
        TributadaIntegralmente = 0,
        TributadaSubstituicaoTributaria = 10,
    }
    /// <summary>CST do IPI, com o código do layout como valor.</summary>
    public enum CodigoSituacaoTributariaIPI
    {
        /// <summary>
        /// GetImpostoIPI casts these to int and formats them with "00", so each value must equal
        /// the layout CST; this one becomes "00" and is also the unset default.
        /// </summary>
        EntradaComRecuperacaoCredito = 0,
        EntradaTributadaAliquotaZero = 1,
        EntradaIsenta = 2,
        EntradaNaoTributada = 3,
        EntradaImune = 4,
        EntradaSuspensao = 5,
        /// <summary>
        /// Only this member, SaidaTributada (50), OutrasSaidas (99) and
        /// EntradaComRecuperacaoCredito (0) lead GetImpostoIPI to IPITrib; every other CST yields
        /// IPINT.
        /// </summary>
        OutrasEntradas = 49,
        SaidaTributada = 50,
        SaidaTributadaAliquotaZero = 51,
        SaidaIsenta = 52,
        SaidaNaoTributada = 53,
        SaidaImune = 54,
        SaidaSuspensao = 55,
        OutrasSaidas = 99,
    }
    public partial class CodigoSituacaoTributariaPISCOFINS
    {
    }
    public partial class Condicao
    {
    }
    /// <summary>
    /// Nao is 0, so an unset value means the buyer is not a final consumer.
    /// </summary>
    public enum ConsumidorFinal
    {
        Nao = 0,
        Sim = 1,
    }
    public partial class Cor
    {
    }
    public partial class Especie
    {
    }
    public partial class ExigibilidadeISS
    {
    }
    /// <summary>
    /// This enum declares no members, so without a cast its only value is the default 0.
    /// </summary>
    public enum FinalidadeEmissao
    {
    }
    public enum FormatoImpressao
    {
    }
    public partial class IncentivoFiscal
    {
    }
    public enum IndicadorIEDestinatario
    {
    }
    public enum LocalOperacao
    {
    }
    public enum ModalidadeBaseCalculo
    {
    }
    public partial class ModalidadeFrete
    {
    }
    public enum ModalidadeSubstituicaoTributaria
    {
    }
    public enum MotivoDesoneracao
    {
    }
    public partial class Operacao
    {
    }
    public enum OrigemMercadoria
    {
    }
    public enum PresencaComprador
    {
    }
    public enum ProcessoEmissao
    {
    }
    public partial class Restricao
    {
    }
    public partial class TipoCombustivel
    {
    }
    public enum TipoEmissao
    {
    }
    public enum TipoEvento
    {
    }
    public enum TipoModelo
    {
    }
    public partial class TipoNotaFiscal
    {
    }
    public enum TipoOperacaoFiscal
    {
    }
    public partial class TipoVeiculo
    {
    }
    public enum ViaTransporte
    {
    }
    public partial class Vin
    {
    }
}
