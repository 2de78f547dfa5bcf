using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Fcp.Enum;

namespace Mivorio.Empresarial.Negocios.Fcp
{
    /// <summary>
    /// The poverty-fund surcharge (FCP) of a document item: the percentage of the customer's state
    /// (TBL_ENDERECO_ESTADOS.NR_PERCENTUAL_FCP) on the item's total (FCP) and, for items with ICMS-ST, on the
    /// ST base (FCP-ST).
    /// </summary>
    public partial class FcpServico
    {
        private static readonly Dictionary<OrigemLancamento, (string Tabela, string Chave)> Itens = new Dictionary<OrigemLancamento, (string, string)>
        {
            { OrigemLancamento.Pedido, ("TBL_PEDIDOS_ITENS", "CD_PEDIDO") },
            { OrigemLancamento.NotaFaturamento, ("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO") },
            { OrigemLancamento.OutrasNotas, ("TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA") },
            { OrigemLancamento.Orcamento, ("TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO") },
        };

        private readonly BancoContextoBase _contexto;
        private readonly int _codigoFilial;
        private readonly int _codigoEmpresa;

        public FcpServico(BancoContextoBase contexto, int codigoFilial, int codigoEmpresa)
        {
            _contexto = contexto;
            _codigoFilial = codigoFilial;
            _codigoEmpresa = codigoEmpresa;
        }

        /// <summary>
        /// Writes VL_FCP and VL_FCP_ST of the item (the document's code and the item's CD_ITEM). Nothing is
        /// written when the customer's state has no FCP percentage, or when somenteFcpSt is set and the item has no ICMS-ST.
        /// </summary>
        public void CalcularImpostosFcpFcpSt(int codigoLancamento, int codigoItem, int codigoMaterial, int codigoCme, int codigoEntidade,
            OrigemLancamento origem = OrigemLancamento.NotaFaturamento, bool somenteFcpSt = false)
        {
            var percentual = _contexto.Consultar<decimal?>(
                "SELECT UF.NR_PERCENTUAL_FCP FROM TBL_ENTIDADES E INNER JOIN TBL_ENDERECO_CIDADES C ON C.CD_CIDADE = E.CD_CIDADE " +
                "INNER JOIN TBL_ENDERECO_ESTADOS UF ON UF.DS_UF = C.DS_UF WHERE E.CD_ENTIDADE = @entidade",
                new DataParameter("entidade", codigoEntidade)).FirstOrDefault() ?? 0m;
            if (percentual <= 0)
                return;

            var (tabela, chave) = Itens[origem];
            var item = _contexto.Consultar<ItemFcp>($"SELECT VL_TOTAL AS Total, VL_ICMS_SUBST AS IcmsSt, VL_ALIQUOTA_MARGEM_SUBST AS Margem FROM {tabela} WHERE {chave} = @lancamento AND CD_ITEM = @item",
                new DataParameter("lancamento", codigoLancamento), new DataParameter("item", codigoItem)).FirstOrDefault();
            if (item == null || (somenteFcpSt && item.IcmsSt <= 0))
                return;

            var fcp = somenteFcpSt ? 0m : Math.Round(item.Total * percentual / 100, 2);
            var fcpSt = item.IcmsSt > 0 ? Math.Round(item.Total * (1 + (item.Margem ?? 0) / 100) * percentual / 100, 2) : 0m;
            _contexto.Executar($"UPDATE {tabela} SET VL_FCP = @fcp, VL_FCP_ST = @fcpSt WHERE {chave} = @lancamento AND CD_ITEM = @item",
                new DataParameter("fcp", fcp), new DataParameter("fcpSt", fcpSt), new DataParameter("lancamento", codigoLancamento), new DataParameter("item", codigoItem));
        }

        private class ItemFcp
        {
            public decimal Total { get; set; }
            public decimal IcmsSt { get; set; }
            public decimal? Margem { get; set; }
        }
    }
}
