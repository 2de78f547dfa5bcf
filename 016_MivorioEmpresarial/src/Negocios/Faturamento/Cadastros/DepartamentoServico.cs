using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.Cadastro;

namespace Mivorio.Empresarial.Negocios.Faturamento.Cadastros
{
    /// <summary>
    /// Departments (TBL_DEPARTAMENTOS) of the purchase screens: the users allowed in each
    /// (TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES) and the department's purchase balance: its balance
    /// (VL_SALDO_DEPARTAMENTO) less the total of its purchase orders (TBL_COMPRAS_ORDEM_COMPRA).
    /// </summary>
    public class DepartamentoServico
    {
        private readonly BancoContextoBase _contexto;
        private readonly int _codigoUsuario;
        private readonly int _codigoFilial;
        private readonly int _codigoEmpresa;

        public DepartamentoServico(BancoContextoBase contexto, int codigoUsuario, int codigoFilial, int codigoEmpresa)
        {
            _contexto = contexto;
            _codigoUsuario = codigoUsuario;
            _codigoFilial = codigoFilial;
            _codigoEmpresa = codigoEmpresa;
        }

        /// <summary>The departments the user may work in.</summary>
        public List<DepartamentoDetalhamento> BuscarDepartamentoUsuario(int codigoUsuario)
        {
            return _contexto.GetTable<DepartamentoDetalhamento>().Where(d => d.CodigoUsuario == codigoUsuario).ToList();
        }

        /// <summary>The users allowed in the department.</summary>
        public List<DepartamentoDetalhamento> BuscarListaDetalhamento(int codigoDepartamento)
        {
            return _contexto.GetTable<DepartamentoDetalhamento>().Where(d => d.CodigoDepartamento == codigoDepartamento).ToList();
        }

        /// <summary>The department's name, balance, what its purchase orders spent and what is left; null when there is no such department.</summary>
        public DadosDepartamentoSaldo BuscarDepartamentoSaldoDisponivelPorId(int codigoDepartamento)
        {
            var dados = _contexto.Consultar<DadosDepartamentoSaldo>(
                "SELECT D.CD_DEPARTAMENTO AS CodigoDepartamento, D.DS_DEPARTAMENTO AS DescricaoDepartamento, ISNULL(D.VL_SALDO_DEPARTAMENTO, 0) AS ValorSaldoDepartamento, " +
                "ISNULL((SELECT SUM(O.VL_TOTAL) FROM TBL_COMPRAS_ORDEM_COMPRA O WHERE O.CD_DEPARTAMENTO = D.CD_DEPARTAMENTO AND O.CD_EMPRESA = @empresa), 0) AS ValorGastoOrdemCompra " +
                "FROM TBL_DEPARTAMENTOS D WHERE D.CD_DEPARTAMENTO = @departamento",
                new DataParameter("departamento", codigoDepartamento), new DataParameter("empresa", _codigoEmpresa)).FirstOrDefault();
            if (dados != null)
                dados.ValorDisponivel = dados.ValorSaldoDepartamento - dados.ValorGastoOrdemCompra;
            return dados;
        }
    }
}

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.Cadastro
{
    /// <summary>A department's purchase balance (DepartamentoServico), in the namespace the purchase screens import.</summary>
    public class DadosDepartamentoSaldo
    {
        public int CodigoDepartamento { get; set; }
        public string DescricaoDepartamento { get; set; }
        public decimal ValorSaldoDepartamento { get; set; }
        public decimal ValorGastoOrdemCompra { get; set; }
        public decimal ValorDisponivel { get; set; }
    }
}
