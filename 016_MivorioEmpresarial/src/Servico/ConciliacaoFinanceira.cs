/*
 * Reads bank statements into DadosConciliacaoFinanceiraArquivo lines, loads the current account's
 * movements from the database and matches the two sides. The statement readers and
 * BuscarDadosConciliacaoSistema both return materialized lists, so the encontrado and selecionar
 * flags that verificarRegistrosIguais sets on them persist for the caller. After matching,
 * conciliarRegistros and desconciliarRegistros stamp or clear DT_CONCILIACAO on one movement, and
 * gerarLancamentoDiario inserts a daily entry for a statement line. Each database method opens and
 * disposes its own context through AbrirContexto for a single statement, so no transaction spans
 * two calls.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// Bank reconciliation: reads a statement (OFX, or the CNAB 240 statement layout with segment E
    /// that Santander sends), finds the current account and the account's movements in the system
    /// (payable and receivable payments, daily entries), marks them reconciled or not, and posts
    /// daily entries for statement lines the system lacks.
    /// </summary>
    public class ConciliacaoFinanceira
    {
        /// <summary>
        /// Both statement formats are decoded as ISO-8859-1, so accented letters in memos and
        /// histories come through as single-byte characters.
        /// </summary>
        private static readonly Encoding Latin1 = Encoding.GetEncoding("ISO-8859-1");

        /// <summary>
        /// Each query or command method calls this once and disposes the result; a subclass can
        /// override it to supply another context.
        /// </summary>
        protected virtual BancoContexto AbrirContexto()
        {
            return new BancoContexto();
        }

        #region Leitura de extratos

        /// <summary>
        /// The transactions (STMTTRN) of an OFX file, each with the bank (BANKID), the account
        /// (ACCTID, "number-digit") and the statement period (DTSTART/DTEND). The document number is
        /// CHECKNUM, or FITID when there is none.
        /// </summary>
        public IEnumerable<DadosConciliacaoFinanceiraArquivo> lerExtratoOFX(string caminho)
        {
            var texto = File.ReadAllText(caminho, Latin1);
            var cabecalho = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            var transacoes = new List<Dictionary<string, string>>();
            Dictionary<string, string> atual = null;

            // Matches each tag with the text up to the next '<' or line end, which covers
            // SGML-style OFX where leaf tags are never closed. For example "<TRNAMT>-50.00" gives
            // fecha false, nome TRNAMT, valor "-50.00", and "</STMTTRN>" gives fecha true with an
            // empty value.
            foreach (Match marca in Regex.Matches(texto, @"<(/?)(\w+)>([^<\r\n]*)"))
            {
                var fecha = marca.Groups[1].Value == "/";
                var nome = marca.Groups[2].Value.ToUpperInvariant();
                var valor = marca.Groups[3].Value.Trim();

                if (nome == "STMTTRN")
                {
                    // An opening STMTTRN starts a new transaction dictionary and a closing one
                    // sends later tags back to the header, so BANKID, ACCTID, DTSTART and DTEND
                    // are taken from outside any transaction.
                    if (fecha)
                        atual = null;
                    else
                        transacoes.Add(atual = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase));
                }
                else if (!fecha && valor.Length > 0)
                {
                    // Only the first value of a tag is kept, so in a file with several statements
                    // the header fields come from the first one.
                    var destino = atual ?? cabecalho;
                    if (!destino.ContainsKey(nome))
                        destino[nome] = valor;
                }
            }

            // A missing ACCTID becomes an empty account with digit "0".
            cabecalho.TryGetValue("ACCTID", out var contaCompleta);
            SepararConta(contaCompleta ?? "", out var conta, out var digito);
            // A missing or non-numeric BANKID gives bank 0; missing period dates give
            // DateTime.MinValue.
            var banco = cabecalho.TryGetValue("BANKID", out var idBanco) && int.TryParse(idBanco, out var numeroBanco) ? numeroBanco : 0;
            var inicio = cabecalho.TryGetValue("DTSTART", out var dtInicio) ? DataOfx(dtInicio) : default(DateTime);
            var fim = cabecalho.TryGetValue("DTEND", out var dtFim) ? DataOfx(dtFim) : default(DateTime);

            return transacoes.Select(t =>
            {
                // A decimal comma is turned into a point before invariant parsing, so "-1234,56"
                // reads as -1234.56; a negative amount is a debit "D", and zero or positive is a
                // credit "C".
                var valor = decimal.Parse(Valor(t, "TRNAMT").Replace(',', '.'), NumberStyles.Number | NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture);
                return new DadosConciliacaoFinanceiraArquivo
                {
                    idBanco = banco,
                    idContaCorrente = conta,
                    digitoContaCorrente = digito,
                    dataInicialArquivo = inicio,
                    dataFinalArquivo = fim,
                    data = DataOfx(Valor(t, "DTPOSTED")),
                    valor = valor,
                    tipo = valor < 0 ? "D" : "C",
                    nrDocumento = Valor(t, "CHECKNUM") ?? Valor(t, "FITID"),
                    complemento = Valor(t, "MEMO")
                };
            }).ToList();
        }

        /// <summary>
        /// The lines of a CNAB 240 statement: the file's bank (positions 1-3), the account of each
        /// segment E line (59-70, digit 71), its posting date (143-150, DDMMAAAA), amount (151-168,
        /// two decimals), D/C (169), history (177-201) and document (202-240); the period comes from
        /// the lot header (initial balance date, 143-150) and lot trailer (final balance date).
        /// </summary>
        public IEnumerable<DadosConciliacaoFinanceiraArquivo> lerExtrato240(string caminho)
        {
            // Lines shorter than 169 characters are dropped, since index 168 (position 169) holds
            // the D/C flag; all indexes below are the documented positions minus one.
            var linhas = File.ReadAllLines(caminho, Latin1).Where(l => l.Length >= 169).ToList();
            // Index 7 is the record type: '1' lot header, '5' lot trailer, '3' detail. The first
            // header gives the start and the last trailer the end; with none, the date is
            // DateTime.MinValue.
            var inicio = linhas.Where(l => l[7] == '1').Select(l => Data240(l.Substring(142, 8))).FirstOrDefault();
            var fim = linhas.Where(l => l[7] == '5').Select(l => Data240(l.Substring(142, 8))).LastOrDefault();

            // Index 13 is the segment code, so only segment E detail lines become statement lines.
            return linhas.Where(l => l[7] == '3' && l[13] == 'E').Select(l =>
            {
                var debito = l[168] == 'D';
                // The 18 digits carry two implied decimals: "000000000000012345" becomes 123.45,
                // then a debit is negated.
                var valor = decimal.Parse(l.Substring(150, 18), CultureInfo.InvariantCulture) / 100m;
                return new DadosConciliacaoFinanceiraArquivo
                {
                    idBanco = int.Parse(l.Substring(0, 3), CultureInfo.InvariantCulture),
                    idContaCorrente = l.Substring(58, 12).Trim(),
                    digitoContaCorrente = l.Substring(70, 1).Trim(),
                    dataInicialArquivo = inicio,
                    dataFinalArquivo = fim,
                    data = Data240(l.Substring(142, 8)),
                    valor = debito ? -valor : valor,
                    tipo = debito ? "D" : "C",
                    complemento = l.Length > 176 ? l.Substring(176, Math.Min(25, l.Length - 176)).Trim() : "",
                    nrDocumento = l.Length > 201 ? l.Substring(201).Trim() : ""
                };
            }).ToList();
        }

        /// <summary>
        /// Returns null for an absent tag so callers can fall back with ??, as CHECKNUM does to
        /// FITID.
        /// </summary>
        private static string Valor(Dictionary<string, string> campos, string nome)
        {
            return campos.TryGetValue(nome, out var valor) ? valor : null;
        }

        private static void SepararConta(string contaCompleta, out string conta, out string digito)
        {
            // "12345-6" gives account "12345" and digit "6"; "12345" with no dash gives digit "0";
            // with more dashes only the second part is the digit.
            var partes = contaCompleta.Trim().Split('-');
            conta = partes[0].Trim();
            digito = partes.Length > 1 ? partes[1].Trim() : "0";
        }

        /// <summary>An OFX date: yyyyMMdd followed by an optional time and zone.</summary>
        private static DateTime DataOfx(string valor)
        {
            // Only the first eight characters are parsed, so any time and bracketed zone suffix is
            // ignored; a malformed date throws.
            return DateTime.ParseExact(valor.Substring(0, 8), "yyyyMMdd", CultureInfo.InvariantCulture);
        }

        private static DateTime Data240(string valor)
        {
            // Unlike DataOfx, an unparseable CNAB date yields DateTime.MinValue instead of
            // throwing.
            return DateTime.TryParseExact(valor, "ddMMyyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, out var data) ? data : default(DateTime);
        }

        #endregion

        #region Sistema

        /// <summary>
        /// Marks each system record that a statement line matches (encontrado, selected, with the
        /// line's operation) and the line itself (encontrado).
        /// </summary>
        public void verificarRegistrosIguais(IEnumerable<DadosConciliacaoFinanceiraArquivo> registrosArquivo, IEnumerable<DadosConciliacaoFinanceiraSistema> registrosSistema)
        {
            // For each system record the first matching statement line wins; item.encontrado is
            // not checked, so one line can mark several system records that share document and
            // amount.
            foreach (var reg in registrosSistema)
            {

                foreach (var item in registrosArquivo)
                {
                    // Documents are compared as exact strings (both sides are trimmed when read)
                    // and the record's vlLancamento against the line's valorPositivo().
                    bool retorno = item.nrDocumento == reg.nrDocumento && item.valorPositivo() == reg.vlLancamento;

                    // For bank code 237 the posting dates must match as well.
                    if (item.idBanco == 237)
                    {
                        retorno &= item.data == reg.data;
                    }

                    if (retorno)
                    {
                        // The record takes the line's "D" or "C" as its operation.
                        reg.operacao = item.tipo;
                        reg.encontrado = true;
                        reg.selecionar = true;
                        item.encontrado = true;
                        break;
                    }
                }
            }
        }

        /// <summary>The code of the current account with that number and digit, or 0.</summary>
        public int verificarExistenciaContaArquivo(long conta, int digito)
        {
            // Number and digit are sent as invariant strings; no row or a null code gives 0, and
            // with several matching accounts the first row returned is used.
            using (var contexto = AbrirContexto())
                return contexto.Query<int?>("SELECT CD_CONTA_CORRENTE FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE NR_CONTACORRENTE = @conta AND NR_CONTACORRENTE_DV = @digito",
                    new DataParameter("conta", conta.ToString(CultureInfo.InvariantCulture)), new DataParameter("digito", digito.ToString(CultureInfo.InvariantCulture))).FirstOrDefault() ?? 0;
        }

        /// <summary>
        /// Row shape of the union query; the aliases in its first SELECT name the columns for all
        /// three branches.
        /// </summary>
        private class Movimento
        {
            public string tipo { get; set; }
            public string dsOrigem { get; set; }
            public int cdLancamento { get; set; }
            public int nrParcela { get; set; }
            public int cdItem { get; set; }
            public string nrDocumento { get; set; }
            public DateTime data { get; set; }
            public decimal vlLancamento { get; set; }
            public DateTime? dataConciliacao { get; set; }
        }

        /// <summary>
        /// The account's payable payments (CP/CPB), receivable payments (CR/CRB) and daily entries
        /// (LD, LDE in or LDS out) in the filter's period, reconciled or not.
        /// </summary>
        public IEnumerable<DadosConciliacaoFinanceiraSistema> BuscarDadosConciliacaoSistema(FiltrosConciliacaoFinanceira filtros)
        {
            var parametros = new List<DataParameter> { new DataParameter("conta", filtros.cdContaCorrente) };
            // Adds only the bounds the filter sets, so with neither date the whole history of the
            // account is read.
            string Periodo(string coluna)
            {
                var condicao = "";
                if (filtros.dtInicial != null)
                    condicao += $" AND {coluna} >= @inicio";
                if (filtros.dtFinal != null)
                    condicao += $" AND {coluna} < @fim";
                return condicao;
            }
            if (filtros.dtInicial != null)
                parametros.Add(new DataParameter("inicio", filtros.dtInicial.Value.Date, LinqToDB.DataType.DateTime));
            if (filtros.dtFinal != null)
                parametros.Add(new DataParameter("fim", filtros.dtFinal.Value.Date.AddDays(1), LinqToDB.DataType.DateTime));

            // NR_DOCUMENTO is cast to VARCHAR(50) so all three UNION ALL branches share one type.
            // A daily entry is LDE when VL_ENTRADA > 0, otherwise LDS, and its amount adds both
            // columns with nulls as 0, so an entry with only VL_SAIDA 30 gives 30.
            var sql = new StringBuilder()
                .Append("SELECT 'CP' AS tipo, 'CPB' AS dsOrigem, B.CD_LANCAMENTO AS cdLancamento, B.NR_PARCELA AS nrParcela, B.CD_ITEM AS cdItem, CAST(T.NR_DOCUMENTO AS VARCHAR(50)) AS nrDocumento, B.DT_PAGAMENTO AS data, B.VL_PAGAMENTO AS vlLancamento, B.DT_CONCILIACAO AS dataConciliacao ")
                .Append("FROM TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS B INNER JOIN TBL_FINANCEIRO_TITULOS_APAGAR T ON T.CD_LANCAMENTO = B.CD_LANCAMENTO ")
                .Append("WHERE B.CD_CONTA_CORRENTE = @conta").Append(Periodo("B.DT_PAGAMENTO"))
                .Append(" UNION ALL ")
                .Append("SELECT 'CR', 'CRB', B.CD_LANCAMENTO, B.NR_PARCELA, B.CD_ITEM, CAST(T.NR_DOCUMENTO AS VARCHAR(50)), B.DT_PAGAMENTO, B.VL_PAGAMENTO, B.DT_CONCILIACAO ")
                .Append("FROM TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS B INNER JOIN TBL_FINANCEIRO_TITULOS_ARECEBER T ON T.CD_LANCAMENTO = B.CD_LANCAMENTO ")
                .Append("WHERE B.CD_CONTA_CORRENTE = @conta").Append(Periodo("B.DT_PAGAMENTO"))
                .Append(" UNION ALL ")
                .Append("SELECT 'LD', CASE WHEN COALESCE(VL_ENTRADA, 0) > 0 THEN 'LDE' ELSE 'LDS' END, CD_LANCAMENTO, 0, 0, CAST(NR_DOCUMENTO AS VARCHAR(50)), DT_LANCAMENTO, COALESCE(VL_ENTRADA, 0) + COALESCE(VL_SAIDA, 0), DT_CONCILIACAO ")
                .Append("FROM TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS ")
                .Append("WHERE CD_CONTA_CORRENTE = @conta").Append(Periodo("DT_LANCAMENTO"));

            // ToList runs the query while the context is still open; a null DT_CONCILIACAO becomes
            // DateTime.MinValue, which is how an unreconciled movement shows.
            using (var contexto = AbrirContexto())
                return contexto.Query<Movimento>(sql.ToString(), parametros.ToArray()).ToList().Select(m => new DadosConciliacaoFinanceiraSistema
                {
                    tipo = m.tipo,
                    dsOrigem = m.dsOrigem,
                    cdLancamento = m.cdLancamento,
                    nrParcela = m.nrParcela,
                    cdItem = m.cdItem,
                    nrDocumento = m.nrDocumento?.Trim(),
                    data = m.data,
                    vlLancamento = m.vlLancamento,
                    dataConciliacao = m.dataConciliacao ?? default(DateTime)
                }).ToList();
        }

        /// <summary>Marks the movement reconciled today (tipo 1 payable, 2 receivable, 3 daily entry).</summary>
        public void conciliarRegistros(DadosConciliacaoFinanceiraSistema item, int tipo)
        {
            // DateTime.Today stores the date without a time.
            MarcarConciliacao(item, tipo, DateTime.Today);
        }

        /// <summary>Takes the reconciliation off the movement.</summary>
        public void desconciliarRegistros(DadosConciliacaoFinanceiraSistema item, int tipo)
        {
            MarcarConciliacao(item, tipo, null);
        }

        private void MarcarConciliacao(DadosConciliacaoFinanceiraSistema item, int tipo, DateTime? data)
        {
            string tabela;
            // Any tipo other than 1, 2 or 3 returns without touching the database.
            switch (tipo)
            {
                case 1: tabela = "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS"; break;
                case 2: tabela = "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS"; break;
                case 3: tabela = "TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS"; break;
                default: return;
            }
            // Payments are keyed by launch, instalment and item, daily entries by launch alone;
            // the table name is interpolated only from the three fixed names above.
            var chave = tipo == 3 ? "CD_LANCAMENTO = @lancamento" : "CD_LANCAMENTO = @lancamento AND NR_PARCELA = @parcela AND CD_ITEM = @item";

            // DT_CONCILIACAO_SERVER is set to the server clock on both reconcile and unreconcile.
            using (var contexto = AbrirContexto())
                contexto.Execute($"UPDATE {tabela} SET DT_CONCILIACAO = @data, DT_CONCILIACAO_SERVER = CURRENT_TIMESTAMP WHERE {chave}",
                    new DataParameter("data", data, LinqToDB.DataType.DateTime), new DataParameter("lancamento", item.cdLancamento),
                    new DataParameter("parcela", item.nrParcela), new DataParameter("item", item.cdItem));
        }

        /// <summary>Whether the daily entries generated here are posted to accounting (financial configuration).</summary>
        public bool isContabilizarLancamentoDiario()
        {
            // Reads the first configuration row; no row or a null flag gives false.
            using (var contexto = AbrirContexto())
                return contexto.Query<bool?>("SELECT X_CONTABILIZAR FROM TBL_FINANCEIRO_CONFIGURACOES").FirstOrDefault() ?? false;
        }

        /// <summary>
        /// Posts the statement line as a daily entry of the current account: a credit enters through
        /// the account, a debit leaves through it; with contabilizar the entry gets its accounting date.
        /// </summary>
        public bool gerarLancamentoDiario(DadosConciliacaoFinanceiraArquivo item, int cdConta, int cdEntidade, int cdHistorico, int cdEmpresa, int cdFilial, int cdUsuario,
            int idContaCorrente, bool contabilizar, string dsObservacao, string dsReferente, int? cdCentroCusto, int? cdContaGerencial)
        {
            // A positive amount is an entry and fills CD_CONTA_ENTRADA and VL_ENTRADA; zero or
            // negative fills CD_CONTA_SAIDA and VL_SAIDA, always with the positive value.
            var entrada = item.valor > 0;
            var sql = $"INSERT INTO TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS (CD_ENTIDADE, {(entrada ? "CD_CONTA_ENTRADA" : "CD_CONTA_SAIDA")}, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, " +
                      "CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, DT_LANCAMENTO, DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE, DS_OBS, NR_DOCUMENTO, " +
                      $"{(entrada ? "VL_ENTRADA" : "VL_SAIDA")}, CD_CENTRO_CUSTO, CD_CONTA_GERENCIAL) VALUES (@entidade, @conta, @empresa, @filial, @contaCorrente, " +
                      "@usuario, @usuario, @historico, @data, @dataContabil, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, @referente, @observacao, @documento, @valor, @centroCusto, @contaGerencial)";

            // DT_CONTABIL gets the posting date only when contabilizar is set, otherwise null; the
            // same user fills CD_USUARIO and CD_USUARIOAT, and the result is true when at least
            // one row was inserted.
            using (var contexto = AbrirContexto())
                return contexto.Execute(sql,
                    new DataParameter("entidade", cdEntidade), new DataParameter("conta", cdConta), new DataParameter("empresa", cdEmpresa),
                    new DataParameter("filial", cdFilial), new DataParameter("contaCorrente", idContaCorrente), new DataParameter("usuario", cdUsuario),
                    new DataParameter("historico", cdHistorico), new DataParameter("data", item.data, LinqToDB.DataType.DateTime),
                    new DataParameter("dataContabil", contabilizar ? item.data : (DateTime?)null, LinqToDB.DataType.DateTime),
                    new DataParameter("referente", dsReferente, LinqToDB.DataType.NVarChar), new DataParameter("observacao", dsObservacao, LinqToDB.DataType.NVarChar),
                    new DataParameter("documento", item.nrDocumento, LinqToDB.DataType.NVarChar), new DataParameter("valor", item.valorPositivo()),
                    new DataParameter("centroCusto", cdCentroCusto, LinqToDB.DataType.Int32), new DataParameter("contaGerencial", cdContaGerencial, LinqToDB.DataType.Int32)) > 0;
        }

        /// <summary>The cost center of the managerial account, or null.</summary>
        public int? BuscarCentroCustoContaGerencial(int? cdContaGerencial)
        {
            // Without a managerial account no query is run; an account not found in the view also
            // gives null.
            if (cdContaGerencial == null)
                return null;
            using (var contexto = AbrirContexto())
                return contexto.Query<int?>("SELECT CD_CENTRO_CUSTO FROM SEL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = @conta", new DataParameter("conta", cdContaGerencial.Value)).FirstOrDefault();
        }

        #endregion
    }
}
