using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Enumerador;
using LinqToDB.Data;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// Gives the receivables the title situation chosen on the settlement screen (TBL_FINANCEIRO_SITUACAO_TITULO of the company):
    /// an instalment gets the X_ flag of the situation's kind and a history row; a cheque, when the situation makes a transfer,
    /// a movement into the entry checking account.
    /// </summary>
    public class SituacaoTitulo
    {
        /// <summary>The instalment's situation flags; a situation sets its own and clears the others, as the bank return screen does.</summary>
        private static readonly Dictionary<TipoSituacaoTitulo, string> Indicadores = new Dictionary<TipoSituacaoTitulo, string>
        {
            { TipoSituacaoTitulo.DESCONTADO, "X_DESCONTADO" },
            { TipoSituacaoTitulo.ENDOSSO, "X_ENDOSSO" },
            { TipoSituacaoTitulo.SEM_LUCRO, "X_SEM_LUCRO" },
            { TipoSituacaoTitulo.EM_CARTORIO, "X_CARTORIO" },
            { TipoSituacaoTitulo.PROTESTADO, "X_PROTESTADO" },
            { TipoSituacaoTitulo.SPC, "X_SPC" },
            { TipoSituacaoTitulo.SERASA, "X_SERASA" },
            { TipoSituacaoTitulo.SUSTADO, "X_SUSTADO" },
            { TipoSituacaoTitulo.CANCELADO, "X_CANCELADO" },
            { TipoSituacaoTitulo.DEVOLUCAO_CHEQUE, "X_CHEQUE_DEVOLVIDO" },
            { TipoSituacaoTitulo.BAIXADO, "X_BAIXADO" },
            { TipoSituacaoTitulo.PROCEDIMENTO_COBRANCA, "X_PROCEDIMENTO_COBRANCA" },
            { TipoSituacaoTitulo.PRIMEIRA_CARTA, "X_PRIMEIRA_CARTA" },
            { TipoSituacaoTitulo.SEGUNDA_CARTA, "X_SEGUNDA_CARTA" },
            { TipoSituacaoTitulo.EM_JUDICE, "X_EM_EXECUCAO" },
            { TipoSituacaoTitulo.LIQUIDACAO_DESCONTO, "X_LIQUIDACAO_DESCONTO" },
        };

        /// <summary>The kinds that also clear X_BAIXADO (the others leave a settled instalment settled).</summary>
        private static readonly HashSet<TipoSituacaoTitulo> LimpamBaixado = new HashSet<TipoSituacaoTitulo>
        {
            TipoSituacaoTitulo.CANCELADO, TipoSituacaoTitulo.DEVOLUCAO_CHEQUE, TipoSituacaoTitulo.PROCEDIMENTO_COBRANCA,
            TipoSituacaoTitulo.EM_EXECUCAO, TipoSituacaoTitulo.EM_JUDICE
        };

        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;
        private readonly int _codigoUsuario;
        private readonly DateTime _dataAtualizacao;
        private readonly int _codigoSituacao;
        private readonly int _codigoContaCorrenteEntrada;

        public SituacaoTitulo(int codigoEmpresa, int codigoFilial, int codigoUsuario, string dataAtualizacao, int codigoSituacao, int codigoContaCorrenteEntrada)
        {
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
            _codigoUsuario = codigoUsuario;
            _dataAtualizacao = DateTime.Parse(dataAtualizacao, CultureInfo.CurrentCulture).Date;
            _codigoSituacao = codigoSituacao;
            _codigoContaCorrenteEntrada = codigoContaCorrenteEntrada;
        }

        /// <summary>
        /// Sets the situation on the instalment (TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS: DT_ATUALIZOU_SITUACAO and the flag of the
        /// situation's kind, the other flags cleared; EM_EXECUCAO clears them all) and writes its history row with the kind's description.
        /// </summary>
        public void AtualizarTitulo(int codigoLancamento, int numeroParcela)
        {
            using (var contexto = new BancoContexto())
            {
                var situacao = contexto.Consultar<DadosSituacao>(
                    "SELECT S.NR_TIPO_SITUACAO AS Tipo, T.DS_TIPO_SITUACAO AS DescricaoTipo FROM DBO.TBL_FINANCEIRO_SITUACAO_TITULO S " +
                    "LEFT JOIN DBO.SEL_FINANCEIRO_SITUACAO_TITULO T ON T.CD_SITUACAO_TITULO = S.CD_SITUACAO_TITULO AND T.CD_EMPRESA = S.CD_EMPRESA " +
                    "WHERE S.CD_SITUACAO_TITULO = @situacao AND S.CD_EMPRESA = @empresa",
                    new DataParameter("situacao", _codigoSituacao), new DataParameter("empresa", _codigoEmpresa)).FirstOrDefault();
                if (situacao == null)
                    throw new InvalidOperationException("Situação do título não encontrada.");

                var tipo = (TipoSituacaoTitulo)situacao.Tipo;
                Indicadores.TryGetValue(tipo, out var indicador);
                if (tipo == TipoSituacaoTitulo.EM_EXECUCAO)
                    indicador = null;
                var limpaBaixado = LimpamBaixado.Contains(tipo);
                var campos = new List<string> { "DT_ATUALIZOU_SITUACAO = @data" };
                campos.AddRange(Indicadores.Values.Distinct().Where(x => x != "X_BAIXADO" || limpaBaixado || indicador == x)
                    .Select(x => x + (x == indicador ? " = 1" : " = 0")));

                var parametros = new[] { new DataParameter("data", _dataAtualizacao), new DataParameter("lancamento", codigoLancamento), new DataParameter("parcela", numeroParcela) };
                contexto.Executar($"UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET {string.Join(", ", campos)} WHERE CD_LANCAMENTO = @lancamento AND NR_PARCELA = @parcela", parametros);

                contexto.Executar("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS_HISTORICO (CD_LANCAMENTO, NR_PARCELA, CD_USUARIO, DT_ATUALIZOU_SITUACAO, DS_SITUACAO) " +
                                  "VALUES (@lancamento, @parcela, @usuario, @data, @descricao)",
                    new DataParameter("lancamento", codigoLancamento), new DataParameter("parcela", numeroParcela), new DataParameter("usuario", _codigoUsuario),
                    new DataParameter("data", _dataAtualizacao), new DataParameter("descricao", situacao.DescricaoTipo ?? ""));
            }
        }

        /// <summary>
        /// When a transfer is to be made, moves the received cheque from its checking account to the entry account: a movement row
        /// (TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO, next CD_ITEM) dated as given. contaCorrente holds the entry account's code
        /// and the date, in that order.
        /// </summary>
        public void AtualizarCheque(int codigoLancamento, bool transferencia, List<string> contaCorrente)
        {
            if (!transferencia)
                return;

            var contaEntrada = contaCorrente != null && contaCorrente.Count > 0 && int.TryParse(contaCorrente[0], out var conta) ? conta : _codigoContaCorrenteEntrada;
            var data = contaCorrente != null && contaCorrente.Count > 1 && DateTime.TryParse(contaCorrente[1], CultureInfo.CurrentCulture, DateTimeStyles.None, out var dia) ? dia.Date : _dataAtualizacao;

            using (var contexto = new BancoContexto())
            {
                var contaSaida = contexto.Consultar<int?>("SELECT CD_CONTA_CORRENTE FROM DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS WHERE CD_LANCAMENTO = @lancamento",
                    new DataParameter("lancamento", codigoLancamento)).FirstOrDefault();
                if (contaSaida == null)
                    return;

                contexto.Executar("INSERT INTO DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO (CD_LANCAMENTO, CD_ITEM, CD_USUARIO, CD_USUARIOAT, CD_CONTA_CORRENTE_ENTRADA, " +
                                  "CD_CONTA_CORRENTE_SAIDA, X_BAIXAR, DT_LANCAMENTO, DT_ATUALIZACAO) " +
                                  "SELECT @lancamento, ISNULL(MAX(CD_ITEM), 0) + 1, @usuario, @usuario, @entrada, @saida, 0, @data, GETDATE() " +
                                  "FROM DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO WHERE CD_LANCAMENTO = @lancamento",
                    new DataParameter("lancamento", codigoLancamento), new DataParameter("usuario", _codigoUsuario), new DataParameter("entrada", contaEntrada),
                    new DataParameter("saida", contaSaida.Value), new DataParameter("data", data));
            }
        }

        private class DadosSituacao
        {
            public int Tipo { get; set; }
            public string DescricaoTipo { get; set; }
        }
    }
}
