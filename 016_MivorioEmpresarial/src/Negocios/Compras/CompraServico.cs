using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Negocios.Compras
{
    /// <summary>Purchases of the company and branch: entry invoices (TBL_COMPRAS_NOTAFISCAL_ENTRADA), their items and serial numbers.</summary>
    public partial class CompraServico
    {
        private readonly BancoContextoBase _contexto;
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;

        public CompraServico(BancoContextoBase contexto, int codigoEmpresa, int codigoFilial)
        {
            _contexto = contexto;
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
        }

        /// <summary>The entry invoice of the code, or null.</summary>
        public NotaCompra ObterNotaCompra(int codigoLancamento)
        {
            return _contexto.GetTable<NotaCompra>().FirstOrDefault(x => x.Codigo == codigoLancamento);
        }

        /// <summary>
        /// A serial number the entry invoice brought in (TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE) already went
        /// out on a sales invoice (TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE, same material); the entry may then not be cancelled.
        /// </summary>
        public bool BuscaRelacaoDeEntradaComVendaPorNumeroSerie(int codigoEntrada)
        {
            return _contexto.Consultar<int>(
                "SELECT COUNT(*) FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE E WHERE E.CD_ENTRADA = @entrada AND EXISTS " +
                "(SELECT 1 FROM TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE V WHERE V.DS_NR_SERIE = E.DS_NR_SERIE AND V.CD_MATERIAL = E.CD_MATERIAL)",
                new DataParameter("entrada", codigoEntrada)).First() > 0;
        }

        /// <summary>
        /// The material's item of the company and branch's latest entry invoice (by emission date, then code),
        /// with its quantities, values and taxes; null when the material was never bought.
        /// </summary>
        public NotaCompraItens ObterUltimaCompraMaterial(int codigoMaterial)
        {
            return (from i in _contexto.GetTable<NotaCompraItens>()
                    join n in _contexto.GetTable<NotaCompra>() on i.CodigoEntrada equals n.Codigo
                    where i.CodigoMaterial == codigoMaterial && n.CodigoEmpresa == _codigoEmpresa && n.CodigoFilial == _codigoFilial
                    orderby n.DataEmissao descending, n.Codigo descending, i.Codigo descending
                    select i).FirstOrDefault();
        }

        /// <summary>The purchase orders whose items the entry invoice took in (TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA).</summary>
        public List<BD.Tabelas.Compras.OrdemCompra> ObterOrdensCompraVinculadasImportacao(int codigoEntrada)
        {
            return _contexto.Consultar<BD.Tabelas.Compras.OrdemCompra>(
                "SELECT O.CD_ORDEM_COMPRA AS CodigoOrdemCompra, O.CD_ENTIDADE AS CodigoEntidade, O.DT_EMISSAO AS DataEmissao FROM TBL_COMPRAS_ORDEM_COMPRA O " +
                "WHERE O.CD_ORDEM_COMPRA IN (SELECT V.CD_ORDEM_COMPRA FROM TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA V WHERE V.CD_LANCAMENTO_ENTRADA = @entrada) " +
                "ORDER BY O.CD_ORDEM_COMPRA", new DataParameter("entrada", codigoEntrada));
        }
    }
}
