using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.NotaCompra
{
    /// <summary>The purchase orders an entry note consumed (TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA) and the note's payable.</summary>
    public partial class NotaCompraRepositorio
    {
        /// <summary>
        /// The search SQL of the orders linked to entry notes: one row per note and order (the order's data from
        /// SEL_COMPRAS_ORDEM_COMPRA), as the derived table NC the search screen qualifies its filters with; the screen
        /// appends its own WHERE (CD_LANCAMENTO_ENTRADA = the note).
        /// </summary>
        public string RetornarSqlBuscarOrdemServicoExibirOrdens()
        {
            return "SELECT * FROM (SELECT DISTINCT NF.CD_LANCAMENTO_ENTRADA, OC.CD_ORDEM_COMPRA, OC.CD_FILIAL, OC.DS_STATUS, OC.DT_EMISSAO, OC.DS_ENTIDADE, OC.DS_COMPRADOR, OC.VL_TOTAL " +
                   "FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA NF INNER JOIN DBO.SEL_COMPRAS_ORDEM_COMPRA OC ON OC.CD_ORDEM_COMPRA = NF.CD_ORDEM_COMPRA) NC";
        }

        /// <summary>
        /// The search SQL of an order's items (ITENS, with the order as ORDENS and the conversion unit as MU) and the quantity
        /// the entry note took of each (NR_QUANTIDADE_FATURADA); the screen appends WHERE ORDENS.CD_ORDEM_COMPRA = the chosen
        /// order and groups by the item's columns.
        /// </summary>
        public string RetornaSqlBuscarOrdemServicoItensExibirOrdens(int codigoNotaEntrada)
        {
            return "SELECT ITENS.CD_MATERIAL, ITENS.DS_MATERIAL, ITENS.NR_QUANTIDADE, ISNULL(SUM(NF.NR_QUANTIDADE), 0) AS NR_QUANTIDADE_FATURADA, ITENS.NR_SALDO, ITENS.CD_UNIDADE_CONVERSAO, MU.DS_UNIDADE " +
                   "FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS ITENS " +
                   "INNER JOIN DBO.TBL_COMPRAS_ORDEM_COMPRA ORDENS ON ORDENS.CD_ORDEM_COMPRA = ITENS.CD_ORDEM_COMPRA " +
                   "LEFT JOIN DBO.TBL_MATERIAIS_UNIDADE MU ON MU.CD_UNIDADE = ITENS.CD_UNIDADE_CONVERSAO " +
                   "LEFT JOIN DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA NF ON NF.CD_ORDEM_COMPRA = ITENS.CD_ORDEM_COMPRA AND NF.CD_ITEM = ITENS.CD_ITEM " +
                   "AND NF.CD_LANCAMENTO_ENTRADA = " + codigoNotaEntrada;
        }

        /// <summary>
        /// Writes the payable's header of the entry note from the note itself (SEL_GERA_TITULOS_APAGAR_COMPRAS_NOTAFISCAL_ENTRADA,
        /// origin 16), leaving out whatever finance the imported XML brought (no projection is linked), as the note screen does
        /// when the purchase settings say to disregard the XML's finance; the screen then writes the instalments.
        /// </summary>
        public void GerarContasAPagarDesconsiderandoXMLImportacao(int codigoLancamento, int codigoUsuario)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute(
                    "INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR (CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_HISTORICO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_ENTRADA_COMPRA, CD_ORIGEM_DADOS, " +
                    "CD_USUARIO, CD_USUARIOAT, CD_PORTADOR, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO, CD_LANCAMENTO_PROJECAO, DS_ESPECIE) " +
                    "SELECT CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_HISTORICO_CP_AUTOMATICO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_ENTRADA, 16, @usuario, @usuario, CD_PORTADOR, DT_EMISSAO, DT_ENTRADA, " +
                    "NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TOTAL, NULL, DS_ESPECIE FROM DBO.SEL_GERA_TITULOS_APAGAR_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = @entrada",
                    new DataParameter("usuario", codigoUsuario), new DataParameter("entrada", codigoLancamento));
        }
    }
}
