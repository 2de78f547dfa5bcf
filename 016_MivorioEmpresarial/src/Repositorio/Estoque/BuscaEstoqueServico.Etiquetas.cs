/*
 * Gathers label rows for serial-numbered materials. Each public search names the serial table, the
 * document table, the key joining them and a quantity expression, and the shared private query
 * builds one SQL statement from those pieces. Every row carries the user's code, the material's
 * description, identification, barcode and sale price, the quantity and the serial number. The
 * searches only return rows; InserirTmpMateriaisEtiquetas writes them one at a time.
 */
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Faturamento;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;

namespace Mivorio.Empresarial.Repositorio.Estoque
{
    /// <summary>
    /// The serial numbers the labels print (TMP_MATERIAIS_ETIQUETAS, one row per serial number of the user's materials): those of entry
    /// invoices, other notes, order items and sales invoices of the given status (a document code 0 takes every document).
    /// </summary>
    public partial class BuscaEstoqueServico
    {
        /// <summary>
        /// Table names, keys and the quantity expression are spliced into the SQL text, so they
        /// must be literal names like those the callers below pass. Only the user, status and
        /// document go as parameters.
        /// </summary>
        private List<TmpMateriaisEtiquetas> BuscarNumerosSerie(string tabelaSerie, string chave, string tabelaDocumento, string chaveDocumento, string quantidade,
            List<int> codigosMateriais, int codigoUsuario, int status, int codigoDocumento)
        {
            // Builds the IN list from the codes, e.g. [12, 40] gives (12,40). An empty list gives
            // (0), so the statement stays valid and matches only a material with code 0.
            var materiais = "(" + string.Join(",", codigosMateriais.Select(c => c.ToString()).DefaultIfEmpty("0")) + ")";
            // Each serial number gives one row. The document is joined only to test its status.
            return _contexto.Query<TmpMateriaisEtiquetas>(
                $"SELECT @usuario AS CodigoUsuario, M.CD_MATERIAL AS CodigoMaterial, M.DS_MATERIAL AS DescricaoMaterial, M.CD_IDENTIFICACAO AS CodigoIdentificacao, " +
                $"M.CD_CODBARRA AS CodigoBarra, M.VL_VENDA AS ValorVenda, {quantidade} AS Quantidade, S.DS_NR_SERIE AS NumeroSerie " +
                $"FROM {tabelaSerie} S INNER JOIN {tabelaDocumento} D ON D.{chaveDocumento} = S.{chave} INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = S.CD_MATERIAL " +
                $"WHERE S.CD_MATERIAL IN {materiais} AND D.CD_STATUS = @status AND (@documento = 0 OR S.{chave} = @documento)",
                new DataParameter("usuario", codigoUsuario), new DataParameter("status", status), new DataParameter("documento", codigoDocumento)).ToList();
        }

        public List<TmpMateriaisEtiquetas> BuscarEntradaNumeroSerie(List<int> codigosMateriais, int codigoUsuario, EStatusLancamento status, int codigoNotaEntrada)
        {
            // Entry invoices always print quantity 1 per serial number; no quantity column of
            // their serial table is read.
            return BuscarNumerosSerie("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE", "CD_ENTRADA", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA", "1",
                codigosMateriais, codigoUsuario, (int)status, codigoNotaEntrada);
        }

        public List<TmpMateriaisEtiquetas> BuscarOutrasNotasNumeroSerie(List<int> codigosMateriais, int codigoUsuario, EStatusLancamento status, int codigoNota)
        {
            // Other notes take the serial row's quantity, falling back to 1 when it is null.
            return BuscarNumerosSerie("TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE", "CD_NOTA", "TBL_NOTAS_EMITIDAS", "CD_NOTA", "ISNULL(S.NR_QUANTIDADE, 1)",
                codigosMateriais, codigoUsuario, (int)status, codigoNota);
        }

        public List<TmpMateriaisEtiquetas> BuscarPedidoItemNumeroSerie(List<int> codigosMateriais, int codigoUsuario, int status)
        {
            // Order items pass document 0, so they never narrow to one order, and their status
            // comes in as a plain int.
            return BuscarNumerosSerie("TBL_PEDIDOS_ITENS_NUMEROS_SERIE", "CD_PEDIDO", "TBL_PEDIDOS", "CD_PEDIDO", "ISNULL(S.NR_QUANTIDADE_PEDIDO, 1)",
                codigosMateriais, codigoUsuario, status, 0);
        }

        public List<TmpMateriaisEtiquetas> BuscarNotaFiscalNumeroSerie(List<int> codigosMateriais, int codigoUsuario, EStatusLancamento status)
        {
            // Sales invoices likewise take every document of the status, using the sale quantity
            // or 1.
            return BuscarNumerosSerie("TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE", "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO", "ISNULL(S.NR_QUANTIDADE_VENDA, 1)",
                codigosMateriais, codigoUsuario, (int)status, 0);
        }

        public void InserirTmpMateriaisEtiquetas(TmpMateriaisEtiquetas etiqueta)
        {
            // Writes a single row per call, through the same context the searches use.
            _contexto.Insert(etiqueta);
        }
    }
}
