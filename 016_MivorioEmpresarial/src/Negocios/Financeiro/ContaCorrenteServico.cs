using System.Linq;
using Mivorio.Empresarial.Entities.Financeiro;
using static Mivorio.Empresarial.Negocios.SqlNegocios;

namespace Mivorio.Empresarial.Negocios.Financeiro
{
    /// <summary>Bank accounts (TBL_FINANCEIRO_CONTA_CORRENTE) and their central-bank bank (TBL_FINANCEIRO_CONTA_CORRENTE_BACEN).</summary>
    public class ContaCorrenteServico
    {
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;

        public ContaCorrenteServico(int codigoEmpresa, int codigoFilial)
        {
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
        }

        /// <summary>The account (with its bank's CD_BACEN as CodigoBacen); null when there is none.</summary>
        public ContaCorrente BuscarContaCorrente(int codigoContaCorrente)
        {
            return Consultar<ContaCorrente>(
                "SELECT CD_CONTA_CORRENTE AS Codigo, DS_CONTA_CORRENTE AS Descricao, CD_ENTIDADE AS CodigoEntidade, CD_BACEN AS CodigoBacen " +
                "FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = @conta", P("conta", codigoContaCorrente)).FirstOrDefault();
        }

        /// <summary>The central-bank bank; null when there is none.</summary>
        public DadosBacen BuscarDadosBacenPorCodigoBanco(int codigoBacen)
        {
            return Consultar<DadosBacen>("SELECT CD_BACEN AS Codigo, DS_BANCO AS Descricao, NR_BANCO AS NumeroBancoBacen FROM TBL_FINANCEIRO_CONTA_CORRENTE_BACEN WHERE CD_BACEN = @bacen",
                P("bacen", codigoBacen)).FirstOrDefault();
        }
    }

    /// <summary>A bank of the central bank's list: its code in the program and its bank number.</summary>
    public class DadosBacen
    {
        public int Codigo { get; set; }
        public string Descricao { get; set; }
        public string NumeroBancoBacen { get; set; }
    }
}
