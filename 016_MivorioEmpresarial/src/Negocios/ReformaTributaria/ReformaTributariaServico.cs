using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Contabilidade;
using Mivorio.Empresarial.Entities.Faturamento;

namespace Mivorio.Empresarial.Negocios.ReformaTributaria
{
    /// <summary>
    /// IBS and CBS of the tax reform on document items: the classification of the item's operation
    /// nature (TBL_CME.CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS) gives the CST and the rates applied to the
    /// item's total; and the total value of an invoice item.
    /// </summary>
    public class ReformaTributariaServico
    {
        private static readonly Dictionary<string, string> ChavesItens = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { "TBL_PEDIDOS_ITENS", "CD_PEDIDO" },
            { "TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO" },
            { "TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO" },
            { "TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA" },
        };

        private readonly IRepositorioBase _repositorio;
        private readonly BancoContextoBase _contexto;

        public ReformaTributariaServico(IRepositorioBase repositorio, BancoContextoBase contexto)
        {
            _repositorio = repositorio;
            _contexto = contexto;
        }

        /// <summary>
        /// Writes the CST, classification, base and IBS/CBS values of the item (tabela is the items'
        /// table; codigo the document's code; item its CD_ITEM). Nothing is written when the nature has
        /// no IBS/CBS classification.
        /// </summary>
        public void CalcularImpostos(string tabela, string codigo, int codigoEntidade, string codigoMaterial, string codigoItem, string codigoNatureza,
            bool somenteBase = false, bool atualizarTotais = false)
        {
            if (!ChavesItens.TryGetValue(tabela ?? "", out var chave) || !int.TryParse(codigoNatureza, out var natureza))
                return;

            var cme = _contexto.GetTable<Cme>().FirstOrDefault(x => x.Codigo == natureza);
            if (cme?.CodigoClassificacaoTributariaIbsCbs == null)
                return;

            var classificacao = _contexto.GetTable<ClassificacaoTributaria>().FirstOrDefault(x => x.Codigo == cme.CodigoClassificacaoTributariaIbsCbs.Value);
            if (classificacao == null)
                return;

            var parametros = new[] { new DataParameter("codigo", Convert.ToInt32(codigo)), new DataParameter("item", Convert.ToInt32(codigoItem)) };
            var total = _contexto.Consultar<decimal>($"SELECT VL_TOTAL FROM {tabela} WHERE {chave} = @codigo AND CD_ITEM = @item", parametros).FirstOrDefault();
            var ibs = somenteBase ? 0m : Math.Round(total * classificacao.AliquotaIbs / 100, 2);
            var cbs = somenteBase ? 0m : Math.Round(total * classificacao.AliquotaCbs / 100, 2);

            _contexto.Executar($"UPDATE {tabela} SET CD_CST_IBS_CBS = @cst, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS = @classificacao, VL_BASE_IBS_CBS = @base, VL_IBS = @ibs, VL_CBS = @cbs " +
                              $"WHERE {chave} = @codigo AND CD_ITEM = @item",
                new DataParameter("cst", classificacao.CodigoCstIbsCbs), new DataParameter("classificacao", classificacao.CodigoClassificacaoTributaria),
                new DataParameter("base", total), new DataParameter("ibs", ibs), new DataParameter("cbs", cbs), parametros[0], parametros[1]);
        }

        /// <summary>
        /// Sums the items' IBS and CBS bases and values into the document's header (tabela is the header's
        /// table: TBL_PEDIDOS, TBL_ORCAMENTOS, TBL_NOTAS_FATURAMENTO or TBL_NOTAS_EMITIDAS).
        /// </summary>
        public void CalcularTotaisCabecalho(string tabela, string codigo, string codigoEntidade)
        {
            if (!ChavesItens.TryGetValue((tabela ?? "") + "_ITENS", out var chave) || !int.TryParse(codigo, out var documento))
                return;

            var colunas = new[] { "VL_BASE_IBS_ESTADUAL", "VL_IBS_ESTADUAL", "VL_BASE_IBS_MUNICIPAL", "VL_IBS_MUNICIPAL", "VL_BASE_CBS", "VL_CBS" };
            var somas = string.Join(", ", colunas.Select(c => $"{c} = (SELECT ISNULL(SUM(I.{c}), 0) FROM {tabela}_ITENS I WHERE I.{chave} = @codigo)"));
            _contexto.Executar($"UPDATE {tabela} SET {somas} WHERE {chave} = @codigo", new DataParameter("codigo", documento));
        }

        /// <summary>
        /// The operation nature of the material for the customer: the material's, else its subgroup's, else
        /// the branch's, for a sale inside the branch's state (CD_CME_DUF) or to another state (CD_CME_FUF).
        /// Null when none is set.
        /// </summary>
        public int? BuscarNatureza(int codigoEntidade, int codigoFilial, int codigoMaterial)
        {
            var parametros = new[] { new DataParameter("entidade", codigoEntidade), new DataParameter("filial", codigoFilial), new DataParameter("material", codigoMaterial) };
            var mesmoEstado = _contexto.Consultar<int>(
                "SELECT COUNT(*) FROM TBL_ENTIDADES E INNER JOIN TBL_ENDERECO_CIDADES C ON C.CD_CIDADE = E.CD_CIDADE, " +
                "TBL_EMPRESAS_FILIAIS F INNER JOIN TBL_ENTIDADES EF ON EF.CD_ENTIDADE = F.CD_ENTIDADE INNER JOIN TBL_ENDERECO_CIDADES CF ON CF.CD_CIDADE = EF.CD_CIDADE " +
                "WHERE E.CD_ENTIDADE = @entidade AND F.CD_FILIAL = @filial AND C.CD_ESTADO = CF.CD_ESTADO", parametros).FirstOrDefault() > 0;
            var campo = mesmoEstado ? "CD_CME_DUF" : "CD_CME_FUF";
            var natureza = _contexto.Consultar<int?>(
                $"SELECT COALESCE(NULLIF(M.{campo}, 0), NULLIF(S.{campo}, 0), (SELECT NULLIF(F.{campo}, 0) FROM TBL_EMPRESAS_FILIAIS F WHERE F.CD_FILIAL = @filial)) " +
                "FROM TBL_MATERIAIS M LEFT JOIN TBL_MATERIAIS_SUBGRUPO S ON S.CD_SUBGRUPO = M.CD_SUBGRUPO WHERE M.CD_MATERIAL = @material", parametros).FirstOrDefault();
            return natureza > 0 ? natureza : null;
        }

        /// <summary>The item's total: quantity times unit price, less discount, plus IPI, ICMS-ST, FCP-ST, freight, insurance and other costs.</summary>
        public decimal CalcularValorItem(DadosCalcularValorItem item)
        {
            return Math.Round(item.Quantidade * item.ValorUnitario, 2) - item.ValorDesconto + item.ValorIpi + item.ValorIcmsSubst + item.ValorFcpSt
                   + item.ValorFrete + item.ValorSeguro + item.ValorOutras;
        }
    }
}
