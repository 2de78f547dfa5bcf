using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Negocios.Fcp.Enum;

namespace Mivorio.Empresarial.Negocios.Estoque
{
    /// <summary>
    /// The stock the item screens show and check: the stock of a material's lot (through the lot service),
    /// the material's current stock in the branch (SEL_CONSULTA_ESTOQUE_KARDEX.NR_ESTOQUE) and whether any
    /// active material is at or below its minimum (the minimum-stock warning's counts).
    /// </summary>
    public class EstoqueServico
    {
        private readonly BancoContextoBase _contexto;
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;
        private readonly LoteServico _loteServico;

        public EstoqueServico(BancoContextoBase contexto, IRepositorioBase repositorio, int codigoEmpresa, int codigoFilial, int codigoUsuario, OrigemLancamento origem = default)
        {
            _contexto = contexto;
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
            _loteServico = new LoteServico(contexto, repositorio, codigoEmpresa, codigoFilial, origem);
        }

        /// <summary>The stock of the material in the lot (entries less exits), in the company and branch.</summary>
        public decimal ObterEstoqueDisponivel(int codigoProduto, int codigoLote)
        {
            return _loteServico.ObterEstoqueDisponivel(codigoProduto, codigoLote);
        }

        /// <summary>The material's current stock in the company and branch as text; empty when it has no stock row.</summary>
        public string ObterEstoqueTotal(int codigoProduto)
        {
            var estoque = _contexto.Consultar<decimal?>(
                "SELECT NR_ESTOQUE FROM SEL_CONSULTA_ESTOQUE_KARDEX WHERE CD_MATERIAL = @material AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                new DataParameter("material", codigoProduto), new DataParameter("empresa", _codigoEmpresa), new DataParameter("filial", _codigoFilial)).FirstOrDefault();
            return estoque?.ToString() ?? string.Empty;
        }

        /// <summary>
        /// Some active material's available stock is at or below its minimum (a minimum above zero), overall
        /// (SEL_CONSULTA_ESTOQUE_KARDEX) or by branch (SEL_CONSULTA_ESTOQUE_KARDEX_MINIMO_FILIAL), as the
        /// minimum-stock warning counts them.
        /// </summary>
        public bool ExisteEstoqueMinimo()
        {
            var geral = _contexto.Consultar<long>(
                "SELECT COUNT(*) FROM SEL_CONSULTA_ESTOQUE_KARDEX WHERE NR_ESTOQUE_DISPONIVEL <= NR_ESTOQUE_MINIMO AND NR_ESTOQUE_MINIMO > 0 AND X_ATIVO = @ativo",
                new DataParameter("ativo", true)).FirstOrDefault();
            if (geral > 0) return true;
            return _contexto.Consultar<long>(
                "SELECT COUNT(*) FROM SEL_CONSULTA_ESTOQUE_KARDEX_MINIMO_FILIAL WHERE NR_ESTOQUE_DISPONIVEL <= NR_ESTOQUE_MINIMO_FILIAL AND NR_ESTOQUE_MINIMO_FILIAL > 0 AND X_ATIVO = @ativo",
                new DataParameter("ativo", true)).FirstOrDefault() > 0;
        }
    }
}
