/*
 * Reads the agreement row and its marked instalments through Dapper as column dictionaries, turns
 * them into fixed-width lines, writes them as an ASCII file and then raises the agreement's
 * remittance number. GerarLinhas builds each record from small helpers. Campo turns missing and
 * DBNull columns into null, Txt and Num pad or cut a value to its width, Valor writes cents, Data
 * writes ddMMyyyy, and Linha forces 240 characters. The headers carry the stored number plus one,
 * and the UPDATE runs only after the file is written, so the next file carries the next number.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using Dapper;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Exportacoes.Remessas.Santander
{
    /// <summary>
    /// Banco Santander's (033) CNAB-240 collection remittance, layout version 040 (frm_Financeiro_Boletos_Arquivo_Remessa, Santander
    /// agreements whose NumeroVersaoLayout is "040"): the agreement's data (SRE_FINANCEIRO_BOLETOS_CONVENIO), the instalments marked
    /// for it in the remittance working table (SRE_TMP_FINANCEIRO_BOLETOS_REMESSA, X_BAIXAR = 1) with their payers (SEL_ENTIDADES);
    /// file header, batch header, segments P, Q and R per instalment, batch and file trailers, 240 characters a line, written in the
    /// agreement's DS_CAMINHO_REMESSA (else the program's Remessas folder); the agreement's NR_REMESSA then advances. The screen marks
    /// the instalments as sent (Atualiza_Titulos_Gerados) after it.
    /// </summary>
    public class GeracaoRemessaSantanderServico
    {
        /// <summary>
        /// The bank code that opens every record.
        /// </summary>
        private const string Banco = "033";
        private readonly BancoContextoBase _contexto;
        private readonly int _codigoEmpresa;
        private readonly int _codigoConvenio;

        public GeracaoRemessaSantanderServico(BancoContextoBase contexto, int codigoEmpresa, int codigoConvenio)
        {
            _contexto = contexto;
            _codigoEmpresa = codigoEmpresa;
            _codigoConvenio = codigoConvenio;
        }

        /// <summary>Writes the remittance file and returns its path.</summary>
        public string RemessaSantander()
        {
            var conexao = _contexto.OpenDbConnection();
            // Dapper's untyped rows are dictionaries keyed by column name, and Campo reads them
            // that way.
            var convenio = (IDictionary<string, object>)conexao.Query("SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = @convenio",
                new { convenio = _codigoConvenio }).FirstOrDefault();
            if (convenio == null)
                throw new InvalidOperationException($"Convênio {_codigoConvenio} não encontrado.");

            // The LEFT JOIN keeps an instalment whose payer is absent from SEL_ENTIDADES, leaving
            // its payer columns null. Ordering by entry and instalment fixes the order of the
            // segments.
            var titulos = conexao.Query("SELECT T.*, E.NR_CPFCNPJ AS NR_CPFCNPJ_SACADO, E.DS_ENTIDADE AS DS_SACADO, E.DS_ENDERECO AS DS_ENDERECO_SACADO, " +
                    "E.NR_NUMERO AS NR_NUMERO_SACADO, E.DS_BAIRRO AS DS_BAIRRO_SACADO, E.NR_CEP AS NR_CEP_SACADO, E.DS_CIDADE AS DS_CIDADE_SACADO, E.DS_UF AS DS_UF_SACADO " +
                    "FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA T LEFT JOIN DBO.SEL_ENTIDADES E ON E.CD_ENTIDADE = T.CD_ENTIDADE " +
                    "WHERE T.CD_CONVENIO = @convenio AND T.X_BAIXAR = 1 ORDER BY T.CD_LANCAMENTO, T.NR_PARCELA",
                    new { convenio = _codigoConvenio })
                .Cast<IDictionary<string, object>>().ToList();
            if (titulos.Count == 0)
                throw new InvalidOperationException("Nenhum título selecionado para a remessa.");

            // The lines are built before the path is read, so a failure in the data leaves no file
            // behind.
            var linhas = GerarLinhas(convenio, titulos);

            var caminho = conexao.Query<string>("SELECT DS_CAMINHO_REMESSA FROM DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = @convenio",
                new { convenio = _codigoConvenio }).FirstOrDefault();
            if (string.IsNullOrWhiteSpace(caminho))
                caminho = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Remessas");
            Directory.CreateDirectory(caminho);
            // The name is REM_SANTANDER_{company}_{agreement}_yyyyMMddHHmmss.txt, so files for the
            // same agreement differ by the second of creation.
            var arquivo = Path.Combine(caminho.Trim(), $"REM_SANTANDER_{_codigoEmpresa}_{_codigoConvenio}_{DateTime.Now:yyyyMMddHHmmss}.txt");
            // Encoding.ASCII writes '?' for any character outside ASCII, and Txt removes accents
            // before that point.
            File.WriteAllLines(arquivo, linhas, Encoding.ASCII);

            // The stored number is raised in SQL only after the file exists, which matches the
            // NR_REMESSA + 1 that GerarLinhas put in both headers.
            conexao.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = @convenio",
                new { convenio = _codigoConvenio });
            return arquivo;
        }

        private static List<string> GerarLinhas(IDictionary<string, object> convenio, List<IDictionary<string, object>> titulos)
        {
            var hoje = DateTime.Today.ToString("ddMMyyyy", CultureInfo.InvariantCulture);
            // A stored number of 41 gives 000042 in the file header and 00000042 in the batch
            // header.
            var remessa = Inteiro(Campo(convenio, "NR_REMESSA")) + 1;
            var cnpj = Digitos(Campo(convenio, "NR_CPFCNPJ_FILIAL"));
            // More than 11 digits means a CNPJ (type 2) and otherwise a CPF (type 1). Segment Q
            // applies the same rule to each payer.
            var tipoInscricao = cnpj.Length > 11 ? "2" : "1";
            // Num keeps the rightmost 15 digits and pads shorter values with zeros on the left.
            var transmissao = Num(Campo(convenio, "NR_CONVENIO"), 15);
            var nome = Txt(Campo(convenio, "DS_FILIAL"), 30);
            var agencia = Num(Campo(convenio, "NR_AGENCIA"), 4);
            var digitoAgencia = Num(Campo(convenio, "NR_AGENCIA_DV"), 1);
            var conta = Num(Campo(convenio, "NR_CONTACORRENTE"), 9);
            var digitoConta = Num(Campo(convenio, "NR_CONTACORRENTE_DV"), 1);
            var carteira = Num(Campo(convenio, "NR_CARTEIRA"), 1);

            // The file header (record type 0) and the batch header (type 1, operation R) come
            // first, and both carry the inscription, transmission code, name, date and remittance
            // number.
            var linhas = new List<string>
            {
                // Header do arquivo
                Banco + "0000" + "0" + Txt("", 8) + tipoInscricao + Num(cnpj, 15) + transmissao + Txt("", 25) + nome + Txt("BANCO SANTANDER", 30)
                + Txt("", 10) + "1" + hoje + Txt("", 6) + Num(remessa, 6) + "040" + Txt("", 74),
                // Header do lote
                Banco + "0001" + "1" + "R" + "01" + Txt("", 2) + "030" + " " + tipoInscricao + Num(cnpj, 15) + Txt("", 20) + transmissao + Txt("", 5)
                + nome + Txt("", 40) + Txt("", 40) + Num(remessa, 8) + hoje + Txt("", 41)
            };

            // The batch's detail sequence: each segment takes the next number, so P, Q and R of
            // the first instalment get 1, 2 and 3.
            var registro = 0;
            foreach (var t in titulos)
            {
                // The instalment's command wins over the agreement's, and 1 is used when both are
                // null; Num writes 1 as "01".
                var movimento = Num(Campo(t, "CD_COMANDO") ?? Campo(convenio, "CD_COMANDO") ?? 1, 2);
                // The open balance is charged when it is positive, and otherwise the full
                // instalment value.
                var valor = Decimal(Campo(t, "VL_SALDO")) > 0 ? Decimal(Campo(t, "VL_SALDO")) : Decimal(Campo(t, "VL_PARCELA"));
                var vencimento = Data(Campo(t, "DT_VENCIMENTO"));
                // The monthly interest percentage becomes a daily amount: 600.00 at 3% gives 600 ×
                // 3 / 100 / 30 = 0.60 per day.
                var juros = Math.Round(valor * Decimal(Campo(t, "PR_JUROS_BOLETO")) / 100m / 30m, 2);
                // The discount is a flat percentage of the value: 600.00 at 5% gives 30.00.
                var desconto = Math.Round(valor * Decimal(Campo(t, "PR_DESC_BOLETO")) / 100m, 2);
                var diasDesconto = Inteiro(Campo(t, "NR_DIAS_DESCONTO_BOLETO"));
                // The discount date is the due date minus the discount days. It is zeros when
                // there is no discount or no due date.
                var dataDesconto = desconto > 0 && Campo(t, "DT_VENCIMENTO") is DateTime dv ? dv.AddDays(-diasDesconto).ToString("ddMMyyyy", CultureInfo.InvariantCulture) : "00000000";
                var diasProtesto = Inteiro(Campo(t, "NR_DIAS_PROTESTO"));
                var multa = Decimal(Campo(t, "PR_MULTA_BOLETO"));
                // Entry 123, instalment 2 gives the control text CR0000000123002.
                var controle = "CR" + Num(Campo(t, "CD_LANCAMENTO"), 10) + Num(Campo(t, "NR_PARCELA"), 3);

                // Segmento P
                linhas.Add(Linha(Banco + "0001" + "3" + Num(++registro, 5) + "P" + " " + movimento + agencia + digitoAgencia + conta + digitoConta
                    + conta + digitoConta + Txt("", 2) + Num(Campo(t, "NR_NOSSO_NUMERO"), 13) + carteira + "1" + "1" + " " + " "
                    + Txt(Campo(t, "NR_DOCUMENTO"), 15) + vencimento + Valor(valor) + Num(0, 4) + "0" + " " + "02" + "N" + Data(Campo(t, "DT_EMISSAO"))
                    + (juros > 0 ? "1" + vencimento : "3" + Num(0, 8)) + Valor(juros) + (desconto > 0 ? "1" : "0") + dataDesconto + Valor(desconto)
                    + Valor(0m) + Valor(0m) + Txt(controle, 25) + (diasProtesto > 0 ? "1" : "0") + Num(diasProtesto, 2) + "3" + "0" + "00" + "00" + Txt("", 11)));

                // Segmento Q
                var documentoSacado = Digitos(Campo(t, "NR_CPFCNPJ_SACADO"));
                // Padding to eight digits means both Substring calls always find a five-digit
                // prefix and a three-digit suffix, even for a null CEP, which gives 00000000.
                var cep = Num(Campo(t, "NR_CEP_SACADO"), 8);
                // The payer name falls back to the working table's DS_ENTIDADE when the join found
                // no payer. Street and number are joined with a space and trimmed when one of them
                // is missing.
                linhas.Add(Linha(Banco + "0001" + "3" + Num(++registro, 5) + "Q" + " " + movimento + (documentoSacado.Length > 11 ? "2" : "1")
                    + Num(documentoSacado, 15) + Txt(Campo(t, "DS_SACADO") ?? Campo(t, "DS_ENTIDADE"), 40)
                    + Txt($"{Campo(t, "DS_ENDERECO_SACADO")} {Campo(t, "NR_NUMERO_SACADO")}".Trim(), 40) + Txt(Campo(t, "DS_BAIRRO_SACADO"), 15)
                    + cep.Substring(0, 5) + cep.Substring(5, 3) + Txt(Campo(t, "DS_CIDADE_SACADO"), 15) + Txt(Campo(t, "DS_UF_SACADO"), 2)
                    + "0" + Num(0, 15) + Txt("", 40) + "000" + Txt("", 20) + Txt("", 8)));

                // Segmento R
                linhas.Add(Linha(Banco + "0001" + "3" + Num(++registro, 5) + "R" + " " + movimento + "0" + Num(0, 8) + Num(0, 15) + Txt("", 24)
                    + (multa > 0 ? "2" + vencimento : "0" + Num(0, 8)) + Valor(multa) + Txt("", 10) + Txt("", 40) + Txt("", 40) + Txt("", 61)));
            }

            // Trailer do lote: its header, the segments and itself.
            linhas.Add(Linha(Banco + "0001" + "5" + Txt("", 9) + Num(registro + 2, 6) + Txt("", 217)));
            // Trailer do arquivo: one batch; every line of the file.
            linhas.Add(Linha(Banco + "9999" + "9" + Txt("", 9) + "000001" + Num(linhas.Count + 1, 6) + Txt("", 211)));
            // With n instalments the list holds 3n + 4 lines. The batch trailer counts 3n + 2
            // (header, segments and itself) and the file trailer counts 3n + 4.
            return linhas;
        }

        /// <summary>
        /// Null, DBNull and an absent column all become null, so the callers' ?? fallbacks and the
        /// null checks in Inteiro, Decimal and Data apply to each of them.
        /// </summary>
        private static object Campo(IDictionary<string, object> linha, string coluna)
            => linha.TryGetValue(coluna, out var valor) && valor != null && !(valor is DBNull) ? valor : null;

        /// <summary>
        /// Cuts the text, or pads it on the right with spaces, to exactly 240 characters.
        /// </summary>
        private static string Linha(string texto) => texto.Length >= 240 ? texto.Substring(0, 240) : texto.PadRight(240);
        /// <summary>
        /// Keeps only the digits, so punctuation in CPF/CNPJ, CEP or account numbers drops out;
        /// null gives "".
        /// </summary>
        private static string Digitos(object texto) => new string((Convert.ToString(texto, CultureInfo.InvariantCulture) ?? "").Where(char.IsDigit).ToArray());
        /// <summary>
        /// Removes accents, upper-cases the text, then cuts it or pads it on the right with spaces
        /// to the width; null gives blanks.
        /// </summary>
        private static string Txt(object texto, int tamanho)
        {
            var s = (Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverAcentos(Convert.ToString(texto, CultureInfo.InvariantCulture)) ?? "").ToUpperInvariant();
            return s.Length > tamanho ? s.Substring(0, tamanho) : s.PadRight(tamanho);
        }
        /// <summary>
        /// Keeps the rightmost digits when the value is too long and pads with zeros on the left:
        /// 12345 at width 4 gives "2345", and 7 at width 3 gives "007".
        /// </summary>
        private static string Num(object numero, int tamanho)
        {
            var s = Digitos(numero);
            return s.Length > tamanho ? s.Substring(s.Length - tamanho) : s.PadLeft(tamanho, '0');
        }
        private static int Inteiro(object valor) => valor == null ? 0 : Convert.ToInt32(valor, CultureInfo.InvariantCulture);
        private static decimal Decimal(object valor) => valor == null ? 0m : Convert.ToDecimal(valor, CultureInfo.InvariantCulture);
        /// <summary>
        /// Two implied decimals: 600.60 becomes 60060, written as 000000000060060.
        /// </summary>
        private static string Valor(decimal valor) => Num((long)Math.Round(valor * 100m), 15);
        /// <summary>
        /// Anything that is not a DateTime, null included, gives eight zeros.
        /// </summary>
        private static string Data(object data) => data is DateTime d ? d.ToString("ddMMyyyy", CultureInfo.InvariantCulture) : "00000000";
    }
}
