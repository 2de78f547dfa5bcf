using System;
using System.Globalization;
using System.Linq;
using System.Text;
using Mivorio.Empresarial.BD;
using System.Data.SqlClient;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// The additional key the DANFE of an invoice issued in security-form contingency prints (FS-DA "chave de dados da
    /// NF-e"): 35 digits of the recipient's state code, the issue type 5, the recipient's CNPJ/CPF (14 digits), the
    /// invoice total in cents (14 digits), whether own ICMS and ICMS ST are charged (1 yes, 2 no) and the issue day,
    /// then a modulo-11 check digit.
    /// </summary>
    public class DanfeNF
    {
        private readonly string _conexao = ConfiguracaoConexao.ObterStringConexao(ConfiguracaoConexao.ObterConfiguracao());

        private sealed class DadosChave
        {
            public int? CodigoEstado { get; set; }
            public string CpfCnpj { get; set; }
            public decimal? ValorTotal { get; set; }
            public decimal? ValorIcms { get; set; }
            public decimal? ValorIcmsSubstituicao { get; set; }
            public DateTime? DataEmissao { get; set; }
        }

        /// <summary>The invoice's additional key (TBL_NOTAS_FATURAMENTO by CD_LANCAMENTO), in groups of four when formatada; "" when there is no such invoice.</summary>
        public string MontarChaveAdicional(int codigoLancamento, bool formatada)
        {
            var dados = LeitorRegistros.Ler<DadosChave>(_conexao,
                "SELECT ES.CD_ESTADO AS CodigoEstado, E.NR_CPFCNPJ AS CpfCnpj, N.VL_TOTAL AS ValorTotal, N.VL_ICMS AS ValorIcms, N.VL_ICMS_SUBST AS ValorIcmsSubstituicao, N.DT_EMISSAO AS DataEmissao " +
                "FROM DBO.TBL_NOTAS_FATURAMENTO N INNER JOIN DBO.TBL_ENTIDADES E ON E.CD_ENTIDADE = N.CD_CLIENTE " +
                "LEFT JOIN DBO.TBL_ENDERECO_CIDADES C ON C.CD_CIDADE = E.CD_CIDADE LEFT JOIN DBO.TBL_ENDERECO_ESTADOS ES ON ES.CD_ESTADO = C.CD_ESTADO " +
                "WHERE N.CD_LANCAMENTO = @lancamento",
                new SqlParameter("@lancamento", codigoLancamento)).FirstOrDefault();
            if (dados == null)
                return "";

            var chave = new StringBuilder();
            chave.Append((dados.CodigoEstado ?? 0).ToString("00"));
            chave.Append('5');
            chave.Append(new string((dados.CpfCnpj ?? "").Where(char.IsDigit).ToArray()).PadLeft(14, '0'));
            chave.Append(((long)Math.Round((dados.ValorTotal ?? 0m) * 100m)).ToString("00000000000000", CultureInfo.InvariantCulture));
            chave.Append((dados.ValorIcms ?? 0m) > 0 ? '1' : '2');
            chave.Append((dados.ValorIcmsSubstituicao ?? 0m) > 0 ? '1' : '2');
            chave.Append((dados.DataEmissao ?? DateTime.Today).Day.ToString("00"));
            chave.Append(DigitoModulo11(chave.ToString()));

            var texto = chave.ToString();
            return formatada ? string.Join(" ", Enumerable.Range(0, (texto.Length + 3) / 4).Select(i => texto.Substring(i * 4, Math.Min(4, texto.Length - i * 4)))) : texto;
        }

        private static int DigitoModulo11(string numero)
        {
            int soma = 0, peso = 2;
            for (var i = numero.Length - 1; i >= 0; i--)
            {
                soma += (numero[i] - '0') * peso;
                peso = peso == 9 ? 2 : peso + 1;
            }
            var resto = soma % 11;
            return resto < 2 ? 0 : 11 - resto;
        }
    }
}
