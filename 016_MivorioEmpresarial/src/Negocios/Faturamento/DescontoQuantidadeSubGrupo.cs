using System;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    /// <summary>
    /// The quantity discount of a material subgroup on a document's items (orders, quotes, invoices): when the
    /// system uses quantity discounts (TBL_CONFIGURACOES_PADRAO_SISTEMA.X_UTILIZAR_DESCONTO_QUANTIDADE) and the
    /// subgroup has ranges (TBL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE), the document's items of that subgroup
    /// take the percentage of the range their summed quantity falls in (none when it falls in none):
    /// the percentage column (PR_DESCONTO; PC_DESCONTO on orders), and VL_DESCONTO as that share of quantity times unit price.
    /// </summary>
    internal class DescontoQuantidadeSubGrupo
    {
        private readonly BancoContextoBase _contexto;
        private readonly string _tabelaItens;
        private readonly string _chave;
        private readonly string _colunaPercentual;

        public DescontoQuantidadeSubGrupo(BancoContextoBase contexto, string tabelaItens, string chave, string colunaPercentual = "PR_DESCONTO")
        {
            _contexto = contexto;
            _tabelaItens = tabelaItens;
            _chave = chave;
            _colunaPercentual = colunaPercentual;
        }

        /// <summary>Redoes the discount of the material's subgroup on the document.</summary>
        public void Validar(int codigoDocumento, int codigoMaterial)
        {
            if (!UsaDescontoQuantidade())
                return;
            var subgrupo = _contexto.Consultar<int?>("SELECT CD_SUBGRUPO FROM TBL_MATERIAIS WHERE CD_MATERIAL = @material",
                new DataParameter("material", codigoMaterial)).FirstOrDefault();
            if (subgrupo.HasValue)
                Aplicar(codigoDocumento, subgrupo.Value);
        }

        /// <summary>Redoes the discount of every subgroup of the document's items.</summary>
        public void Recalcular(int codigoDocumento)
        {
            if (!UsaDescontoQuantidade())
                return;
            var subgrupos = _contexto.Consultar<int>(
                $"SELECT DISTINCT M.CD_SUBGRUPO FROM {_tabelaItens} I INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = I.CD_MATERIAL " +
                $"WHERE I.{_chave} = @documento AND M.CD_SUBGRUPO IS NOT NULL", new DataParameter("documento", codigoDocumento));
            foreach (var subgrupo in subgrupos)
                Aplicar(codigoDocumento, subgrupo);
        }

        private bool UsaDescontoQuantidade()
        {
            return _contexto.Consultar<bool?>("SELECT X_UTILIZAR_DESCONTO_QUANTIDADE FROM TBL_CONFIGURACOES_PADRAO_SISTEMA").FirstOrDefault() ?? false;
        }

        private void Aplicar(int codigoDocumento, int codigoSubgrupo)
        {
            var faixas = _contexto.Consultar<FaixaDesconto>(
                "SELECT NR_QUANTIDADE AS Inicial, NR_QUANTIDADE_FINAL AS Final, PR_DESCONTO AS Percentual FROM TBL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE WHERE CD_SUBGRUPO = @subgrupo",
                new DataParameter("subgrupo", codigoSubgrupo));
            if (faixas.Count == 0)
                return;

            var itens = _contexto.Consultar<ItemDesconto>(
                $"SELECT I.CD_ITEM AS Item, I.NR_QUANTIDADE AS Quantidade, I.VL_UNITARIO AS ValorUnitario FROM {_tabelaItens} I " +
                $"INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = I.CD_MATERIAL WHERE I.{_chave} = @documento AND M.CD_SUBGRUPO = @subgrupo",
                new DataParameter("documento", codigoDocumento), new DataParameter("subgrupo", codigoSubgrupo));
            var total = itens.Sum(x => x.Quantidade);
            var percentual = faixas.Where(x => x.Inicial <= total && total <= x.Final).Select(x => x.Percentual).DefaultIfEmpty(0m).Max();

            foreach (var item in itens)
                _contexto.Executar($"UPDATE {_tabelaItens} SET {_colunaPercentual} = @percentual, VL_DESCONTO = @desconto WHERE {_chave} = @documento AND CD_ITEM = @item",
                    new DataParameter("percentual", percentual),
                    new DataParameter("desconto", Math.Round(item.Quantidade * item.ValorUnitario * percentual / 100m, 2, MidpointRounding.AwayFromZero)),
                    new DataParameter("documento", codigoDocumento), new DataParameter("item", item.Item));
        }

        private class FaixaDesconto
        {
            public decimal Inicial { get; set; }
            public decimal Final { get; set; }
            public decimal Percentual { get; set; }
        }

        private class ItemDesconto
        {
            public int Item { get; set; }
            public decimal Quantidade { get; set; }
            public decimal ValorUnitario { get; set; }
        }
    }
}
