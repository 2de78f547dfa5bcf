using System;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Fcp.Enum;

namespace Mivorio.Empresarial.Negocios.Fcp
{
    /// <summary>
    /// The FCP rates and the item's FCP-ST value as the item screens read them, by 026's own rules: the FCP rate is the
    /// material's for the customer's state (TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP.PR_FCP_MATERIAL), the FCP-ST rate is the
    /// state's (TBL_ENDERECO_ESTADOS.PR_FCP), and FCP-ST applies only to a material marked X_CALCULA_FCP_ST under a
    /// nature whose tax situation is 10, 30, 70, 90, 201, 202, 203 or 900.
    /// </summary>
    public partial class FcpServico
    {
        private static readonly int[] SituacoesCalculaFcpSt = { 10, 30, 70, 90, 201, 202, 203, 900 };

        /// <summary>The material's FCP rate for the customer's state; 0 when it has none.</summary>
        public decimal CalcularPercentualFcp(int codigoMaterial, int codigoCme, int codigoEntidade)
        {
            return _contexto.Consultar<decimal?>(
                "SELECT FCP.PR_FCP_MATERIAL FROM TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP FCP " +
                "INNER JOIN TBL_ENDERECO_CIDADES C ON C.CD_ESTADO = FCP.CD_UF " +
                "INNER JOIN TBL_ENTIDADES E ON E.CD_CIDADE = C.CD_CIDADE " +
                "WHERE FCP.CD_MATERIAL = @material AND E.CD_ENTIDADE = @entidade",
                new DataParameter("material", codigoMaterial), new DataParameter("entidade", codigoEntidade)).FirstOrDefault() ?? 0m;
        }

        /// <summary>The customer's state FCP-ST rate when the material and the nature calculate FCP-ST; else percentualPadrao (0).</summary>
        public decimal CalcularPercentualFcpSt(int codigoMaterial, int codigoCme, int codigoEntidade, decimal percentualPadrao = 0m)
        {
            if (!CalculaFcpSt(codigoMaterial, codigoCme))
                return percentualPadrao;
            return _contexto.Consultar<decimal?>(
                "SELECT UF.PR_FCP FROM TBL_ENTIDADES E INNER JOIN TBL_ENDERECO_CIDADES C ON C.CD_CIDADE = E.CD_CIDADE " +
                "INNER JOIN TBL_ENDERECO_ESTADOS UF ON UF.CD_ESTADO = C.CD_ESTADO WHERE E.CD_ENTIDADE = @entidade",
                new DataParameter("entidade", codigoEntidade)).FirstOrDefault() ?? 0m;
        }

        /// <summary>
        /// The item's FCP-ST: its ST base (VL_BASE_ICMS_SUBST) at the FCP-ST rate, and its FCP: its total at the FCP
        /// rate, both rounded to cents; zeros when the item is not found.
        /// </summary>
        public ValoresFcp CalcularFcpSt(int codigoLancamento, int codigoItem, int codigoMaterial, int codigoCme, int codigoEntidade,
            OrigemLancamento origem = OrigemLancamento.NotaFaturamento)
        {
            var (tabela, chave) = Itens[origem];
            var item = _contexto.Consultar<BaseFcp>($"SELECT VL_TOTAL AS Total, VL_BASE_ICMS_SUBST AS BaseSt FROM {tabela} WHERE {chave} = @lancamento AND CD_ITEM = @item",
                new DataParameter("lancamento", codigoLancamento), new DataParameter("item", codigoItem)).FirstOrDefault();
            var valores = new ValoresFcp
            {
                PercentualFcp = CalcularPercentualFcp(codigoMaterial, codigoCme, codigoEntidade),
                PercentualFcpSt = CalcularPercentualFcpSt(codigoMaterial, codigoCme, codigoEntidade)
            };
            if (item == null)
                return valores;
            valores.ValorFcp = Math.Round((item.Total ?? 0m) * valores.PercentualFcp / 100, 2);
            valores.ValorFcpSt = Math.Round((item.BaseSt ?? 0m) * valores.PercentualFcpSt / 100, 2);
            return valores;
        }

        /// <summary>The material is marked X_CALCULA_FCP_ST and the nature's tax situation, read as a number, is in the list.</summary>
        private bool CalculaFcpSt(int codigoMaterial, int codigoCme)
        {
            var produto = _contexto.Consultar<ProdutoFcpSt>(
                "SELECT M.X_CALCULA_FCP_ST AS CalculaFcpSt, CME.DS_SITTRIBUTARIA AS SituacaoTributaria FROM TBL_MATERIAIS M " +
                "INNER JOIN TBL_CME CME ON CME.CD_CME = @cme WHERE M.CD_MATERIAL = @material",
                new DataParameter("cme", codigoCme), new DataParameter("material", codigoMaterial)).FirstOrDefault();
            return produto != null && produto.CalculaFcpSt == true
                && decimal.TryParse(produto.SituacaoTributaria, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, out var situacao)
                && SituacoesCalculaFcpSt.Contains((int)situacao);
        }

        private class BaseFcp
        {
            public decimal? Total { get; set; }
            public decimal? BaseSt { get; set; }
        }

        private class ProdutoFcpSt
        {
            public bool? CalculaFcpSt { get; set; }
            public string SituacaoTributaria { get; set; }
        }
    }

    /// <summary>The FCP rates and values of a document item (CalcularFcpSt).</summary>
    public class ValoresFcp
    {
        public decimal PercentualFcp { get; set; }
        public decimal PercentualFcpSt { get; set; }
        public decimal ValorFcp { get; set; }
        public decimal ValorFcpSt { get; set; }
    }
}
