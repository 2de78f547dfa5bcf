namespace Mivorio.Empresarial.Enumerador
{
    /// <summary>
    /// The kind of a receivable title situation (NR_TIPO_SITUACAO of TBL_FINANCEIRO_SITUACAO_TITULO): which
    /// X_ flag of the instalment the situation sets, numbered as the title screens' situation filter.
    /// </summary>
    public enum TipoSituacaoTitulo
    {
        DESCONTADO = 1,
        ENDOSSO = 2,
        SEM_LUCRO = 3,
        EM_CARTORIO = 4,
        PROTESTADO = 5,
        SPC = 6,
        SERASA = 7,
        SUSTADO = 8,
        CANCELADO = 9,
        DEVOLUCAO_CHEQUE = 10,
        BAIXADO = 11,
        PROCEDIMENTO_COBRANCA = 12,
        PRIMEIRA_CARTA = 13,
        SEGUNDA_CARTA = 14,
        EM_EXECUCAO = 16,
        LIQUIDACAO_DESCONTO = 17,

        /// <summary>In court: sets X_EM_EXECUCAO.</summary>
        EM_JUDICE = 18
    }
}
