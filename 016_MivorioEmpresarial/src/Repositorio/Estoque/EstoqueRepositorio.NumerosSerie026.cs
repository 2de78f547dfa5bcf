using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Estoque
{
    /// <summary>One move of a serial number: the document kind, its code, date and material.</summary>
    public class MovimentoEstoqueNumeroSerie
    {
        public string Origem { get; set; }
        public int Documento { get; set; }
        public DateTime? Data { get; set; }
        public int CodigoMaterial { get; set; }
        public string NumeroSerie { get; set; }
    }

    /// <summary>The serial numbers of the stock: the firearm's registered serials, the serials a customer holds, a serial's moves, the product search's SQL.</summary>
    public partial class EstoqueRepositorio
    {
        /// <summary>The serials registered for the firearm product (TBL_MATERIAIS_ARMAMENTOS_NUMEROS_SERIE_CADASTRADOS).</summary>
        public DataTable ObterDadosNumeroSerie(int codigoMaterial)
        {
            return Tabela("SELECT * FROM DBO.TBL_MATERIAIS_ARMAMENTOS_NUMEROS_SERIE_CADASTRADOS WHERE CD_MATERIAL = @material", codigoMaterial);
        }

        /// <summary>The search SQL of the product's serials the branch's other notes gave the customer (SEL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE).</summary>
        public string ObterEstoqueNumeroSerie(int codigoMaterial, int codigoFilial, int codigoCliente)
        {
            return "SELECT DS_NR_SERIE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE " +
                   $"WHERE CD_MATERIAL = {codigoMaterial} AND CD_FILIAL = {codigoFilial} AND CD_ENTIDADE = {codigoCliente}";
        }

        /// <summary>The moves of the serial number: entries, sales invoices and other notes, by date.</summary>
        public IEnumerable<MovimentoEstoqueNumeroSerie> ObterMovimentoEstoqueNumeroSerie(string numeroSerie, int codigoUsuario)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<MovimentoEstoqueNumeroSerie>(
                    "SELECT 'Entrada' AS Origem, S.CD_ENTRADA AS Documento, N.DT_ENTRADA AS Data, S.CD_MATERIAL AS CodigoMaterial, S.DS_NR_SERIE AS NumeroSerie FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE S " +
                    "INNER JOIN TBL_COMPRAS_NOTAFISCAL_ENTRADA N ON N.CD_ENTRADA = S.CD_ENTRADA WHERE S.DS_NR_SERIE = @serie UNION ALL " +
                    "SELECT 'Nota Fiscal', S.CD_LANCAMENTO, N.DT_EMISSAO, S.CD_MATERIAL, S.DS_NR_SERIE FROM TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE S " +
                    "INNER JOIN TBL_NOTAS_FATURAMENTO N ON N.CD_LANCAMENTO = S.CD_LANCAMENTO WHERE S.DS_NR_SERIE = @serie UNION ALL " +
                    "SELECT 'Outras Notas', S.CD_NOTA, N.DT_EMISSAO, S.CD_MATERIAL, S.DS_NR_SERIE FROM TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE S " +
                    "INNER JOIN TBL_NOTAS_EMITIDAS N ON N.CD_NOTA = S.CD_NOTA WHERE S.DS_NR_SERIE = @serie ORDER BY Data",
                    new DataParameter("serie", numeroSerie)).ToList();
        }

        /// <summary>
        /// The product search's SQL over SEL_MATERIAIS_PESQUISA (SEL_MATERIAIS_PESQUISA_PROMOCAO for promotions): the screen's filter, or the
        /// full-text search of the text in the products (or, by characteristic, in their characteristics, SEL_MATERIAIS_CARACTERISTICAS).
        /// </summary>
        public string ObterSqlPesquisaCaracteristica(object configuracaoPesquisa, bool qualquerTexto, bool promocao, bool caracteristica, string texto, string filtro)
        {
            var visao = promocao ? "SEL_MATERIAIS_PESQUISA_PROMOCAO" : "SEL_MATERIAIS_PESQUISA";
            var condicao = string.IsNullOrWhiteSpace(filtro) ? "" : " AND " + filtro;
            if (qualquerTexto)
            {
                var termo = "\"" + (texto ?? "").Trim().Replace("'", "''").Replace("\"", "") + "*\"";
                condicao += caracteristica
                    ? $" AND (CD_MATERIAL IN (SELECT CD_MATERIAL FROM DBO.SEL_MATERIAIS_CARACTERISTICAS WHERE CONTAINS(*, '{termo}')))"
                    : $" AND (CONTAINS(*, '{termo}'))";
            }
            return $"SELECT * FROM DBO.{visao} WHERE (1 = 1) {condicao}";
        }
    }
}
