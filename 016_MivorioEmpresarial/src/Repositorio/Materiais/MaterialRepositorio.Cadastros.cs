using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Estoque;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;
using Mivorio.Empresarial.BD.Tabelas.Materiais;
using Mivorio.Empresarial.Entities.Contabilidade;
using Mivorio.Empresarial.Entities.Entidades;
using Mivorio.Empresarial.Entities.Materiais;

namespace Mivorio.Empresarial.Repositorio.Materiais
{
    /// <summary>The operation natures, units, production consumption and traveller allowances the material screens read.</summary>
    public partial class MaterialRepositorio
    {
        /// <summary>The operation nature (TBL_CME), or null.</summary>
        public Cme ObterNatureza(int codigoNatureza)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<Cme>().FirstOrDefault(c => c.Codigo == codigoNatureza);
        }

        /// <summary>The unit of measure (TBL_MATERIAIS_UNIDADE), or null.</summary>
        public MaterialUnidade ObterMaterialUnidade(int codigoUnidade)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<MaterialUnidade>().FirstOrDefault(u => u.Codigo == codigoUnidade);
        }

        /// <summary>Moves the chosen promotions (TBL_MATERIAIS_PROMOCAO, by CD_ID) to the new period.</summary>
        public void AtualizaDatasPromocoes(DateTime dataInicio, DateTime dataFim, List<int> codigosPromocoes)
        {
            using (var contexto = new BancoContexto())
                contexto.GetTable<MaterialPromocao>().Where(p => codigosPromocoes.Contains(p.CodigoId))
                    .Set(p => p.DataInicio, dataInicio).Set(p => p.DataFim, dataFim).Update();
        }

        /// <summary>The cost (VL_CUSTO) of the price table's item (TBL_TABELA_PRECOS_ITENS.CD_ITEM); 0 when none.</summary>
        public decimal ObterValorCustoTabelaPrecoMaterial(int codigoTabelaPreco, int codigoItem)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<decimal?>("SELECT VL_CUSTO FROM TBL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = @tabela AND CD_ITEM = @item",
                    new DataParameter("tabela", codigoTabelaPreco), new DataParameter("item", codigoItem)).FirstOrDefault() ?? 0m;
        }

        /// <summary>
        /// The material's unit price (VL_UNITARIO) in the branch's active price table (TBL_TABELA_PRECOS of the company and
        /// branch, the lowest code first); 0 when the branch's tables do not price it.
        /// </summary>
        public decimal RetornaValorUnitarioTabelaPrecoFilial(int codigoEmpresa, int codigoFilial, int codigoMaterial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<decimal?>(
                    "SELECT I.VL_UNITARIO FROM TBL_TABELA_PRECOS_ITENS I INNER JOIN TBL_TABELA_PRECOS T ON T.CD_TABELA_PRECO = I.CD_TABELA_PRECO " +
                    "WHERE T.CD_EMPRESA = @empresa AND T.CD_FILIAL = @filial AND T.X_ATIVO = @sim AND I.CD_MATERIAL = @material ORDER BY T.CD_TABELA_PRECO",
                    new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial), new DataParameter("sim", true),
                    new DataParameter("material", codigoMaterial)).FirstOrDefault() ?? 0m;
        }

        /// <summary>The lot (TBL_LOTES), or null.</summary>
        public Lote BuscarLote(int codigoLote)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<Lote>().FirstOrDefault(l => l.CodigoLote == codigoLote);
        }

        /// <summary>The consumption lines of the production order (TBL_ORDEM_PRODUCAO_CONSUMO).</summary>
        public List<MaterialConsumo> ObterListaMaterialConsumo(int codigoOrdemProducao)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<MaterialConsumo>().Where(c => c.CodigoOrdemProducao == codigoOrdemProducao).OrderBy(c => c.Codigo).ToList();
        }

        /// <summary>
        /// The product balance of the invoice's traveller allowance (TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS of the
        /// allowance of CD_LANCAMENTO), or null when the invoice has none.
        /// </summary>
        public DadosRelatorioCotaViajante ObterCotaViajanteNota(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.Consultar<DadosRelatorioCotaViajante>(
                    "SELECT C.CD_COTA AS CodigoCota, C.CD_LANCAMENTO AS CodigoLancamento, C.CD_ENTIDADE AS CodigoEntidade, P.CD_PRODUTO AS CodigoProduto, P.NR_QUANTIDADE AS Quantidade " +
                    "FROM TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS P INNER JOIN TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE C ON C.CD_COTA = P.CD_COTA " +
                    "WHERE C.CD_LANCAMENTO = @lancamento ORDER BY C.CD_COTA DESC",
                    new DataParameter("lancamento", codigoLancamento)).FirstOrDefault();
        }

        /// <summary>Removes the invoice's traveller allowance with its products (when the invoice's customer changes).</summary>
        public void ExcluirCotaViajanteNota(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
            using (var transacao = contexto.BeginTransaction())
            {
                var lancamento = new DataParameter("lancamento", codigoLancamento);
                contexto.Execute("DELETE FROM TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS WHERE CD_COTA IN (SELECT CD_COTA FROM TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE WHERE CD_LANCAMENTO = @lancamento)", lancamento);
                contexto.Execute("DELETE FROM TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE WHERE CD_LANCAMENTO = @lancamento", lancamento);
                transacao.Commit();
            }
        }
    }
}
