using System;
using System.Data.SqlClient;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.Entidades;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// The due dates of a title's instalments, as the invoice instalment screen works them out: the base date plus the
    /// instalment's days, with the day of the month replaced by the best day when there is one. The best day is the
    /// customer's (TBL_ENTIDADES.NR_MELHOR_DIA), replaced by the payment term's default day
    /// (TBL_FINANCEIRO_FORMAS_PAGAMENTO.NR_DIA_PADRAO_VENCIMENTO) when that is checked, and by the agreement's
    /// (TBL_CONVENIOS.NR_DIA_VENCIMENTO); a day past the month's end becomes its last day.
    /// </summary>
    public class CalculoDataVencimento
    {
        private readonly CalculoDataVencimentoOpcoes _opcoes;
        private readonly int _melhorDia;

        public CalculoDataVencimento(CalculoDataVencimentoOpcoes opcoes)
        {
            _opcoes = opcoes;
            using (var conexao = new SqlConnection(ConfiguracaoConexao.ObterStringConexao(ConfiguracaoConexao.ObterConfiguracao())))
            {
                conexao.Open();
                _melhorDia = Dia(conexao, "SELECT NR_MELHOR_DIA FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = @codigo", opcoes.CodigoCliente, 0);
                if (opcoes.ValidarPrimeiroDiaVencimentoFormaPagamento)
                    _melhorDia = Dia(conexao, "SELECT NR_DIA_PADRAO_VENCIMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = @codigo", opcoes.CodigoFormaPagamento, _melhorDia);
                if (opcoes.CodigoConvenio > 0)
                    _melhorDia = Dia(conexao, "SELECT NR_DIA_VENCIMENTO FROM DBO.TBL_CONVENIOS WHERE CD_CONVENIO = @codigo", opcoes.CodigoConvenio, _melhorDia);
            }
        }

        /// <summary>The due date of the instalment that falls the given days after the base date.</summary>
        public DateTime ObterProximaDataVencimento(int dias)
        {
            var vencimento = _opcoes.DataBaseVencimento.Date.AddDays(dias);
            if (_melhorDia <= 0)
                return vencimento;
            return new DateTime(vencimento.Year, vencimento.Month, Math.Min(_melhorDia, DateTime.DaysInMonth(vencimento.Year, vencimento.Month)));
        }

        /// <summary>The day the query reads, or the day so far when it reads none or 0.</summary>
        private static int Dia(SqlConnection conexao, string sql, long codigo, int diaAtual)
        {
            using (var comando = new SqlCommand(sql, conexao))
            {
                comando.Parameters.AddWithValue("@codigo", codigo);
                var dia = comando.ExecuteScalar();
                return dia == null || dia == DBNull.Value || Convert.ToInt32(dia) <= 0 ? diaAtual : Convert.ToInt32(dia);
            }
        }
    }
}
