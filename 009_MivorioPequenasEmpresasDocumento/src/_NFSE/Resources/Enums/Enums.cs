namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums
{
    /// <summary>Natureza da operação, com os códigos do layout ABRASF.</summary>
    public enum NaturezaOperacao
    {
        TributacaoNoMunicipio = 1,
        TributacaoForaMunicipio = 2,
        Isencao = 3,
        Imune = 4,
        SuspensaoJudicial = 5,
        SuspensaoAdministrativa = 6,
        NotTributMunic = 7,
        /// <summary>Nome de TributacaoForaMunicipio usado pelo provedor IssOnline.</summary>
        ForaMunicipio = TributacaoForaMunicipio,
        /// <summary>Nome de NotTributMunic usado pelo provedor Thema.</summary>
        naoTributavel = NotTributMunic
    }

    /// <summary>Regime especial de tributação (ABRASF).</summary>
    public enum RegimeEspecialTributacao
    {
        Nenhum = 0,
        Microempresa = 1,
        Estimativa = 2,
        Sociedade = 3,
        Cooperativa = 4,
        MEISimplesNacional = 5,
        MEEPPSimplesNacional = 6
    }

    /// <summary>Sim/Não do layout ABRASF (1 = Sim, 2 = Não).</summary>
    public enum Confirmacao
    {
        Sim = 1,
        Nao = 2
    }

    /// <summary>Situação do RPS (ABRASF): 1 normal, 2 cancelado.</summary>
    public enum Status
    {
        Normal = 1,
        Cancelado = 2
    }

    /// <summary>Exigibilidade do ISS (ABRASF 2).</summary>
    public enum ExigibilidadeIss
    {
        Exigivel = 1,
        NaoIncidencia = 2,
        Isenta = 3,
        Exportacao = 4,
        Imunidade = 5,
        SuspensaDecisaoJudicial = 6,
        SuspensaProcessoAdministrativo = 7
    }
}

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums
{
    /// <summary>Incentivo fiscal declarado no RPS.</summary>
    public enum IncentivoFiscal
    {
        Nenhum = 0,
        OptanteSimplesNacionalInicioAtividade = 1
    }

    /// <summary>Situação do RPS nos layouts que a informam por letra ou código próprio.</summary>
    public enum SituacaoRPS
    {
        TributadaNoPrestador = 1,
        TributadaNoTomador = 2,
        IsentaImune = 3,
        Exportacao = 4,
        OutroMunicípio = 5,
        TributadoFixo = 6,
        Cancelada = 7
    }

    /// <summary>Tipo de tributação do serviço.</summary>
    public enum TipoTributacao
    {
        Tributavel = 1,
        TributavelFixo = 2,
        TributavelSN = 3,
        IsentaDeISS = 4,
        Imune = 5,
        NaoIncidenciaNoMunicipio = 6,
        ExigibiliddSuspDecJProcA = 7,
        MicroEmpreendedorIndividual = 8,
        NaoTributavel = 9
    }

    /// <summary>Forma da condição de pagamento.</summary>
    public enum TipoCondicaoPagamento
    {
        AVista = 1,
        APrazo = 2,
        Outros = 3
    }

    /// <summary>Motivo do cancelamento (código ABRASF).</summary>
    public enum TipoCancelamento
    {
        ErroEmissao = 1,
        ServicoNaoPrestado = 2,
        ServicoNaoConcluido = 3,
        Duplicidade = 4
    }
}
