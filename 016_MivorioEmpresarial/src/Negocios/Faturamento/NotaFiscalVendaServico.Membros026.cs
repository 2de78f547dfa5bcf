/*
 * Writes a sales invoice with its items, checks a document's controlled materials against the
 * carrier's Federal Police licence, and recomputes one item's relieved ICMS ST. Every database
 * call goes through ComContexto. It uses the context given to the service's constructor when there
 * is one, and otherwise a context opened and disposed around that single call.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Materiais;
using Mivorio.Empresarial.Negocios.Fcp.Enum;
using NotaFiscalVenda = Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    public partial class NotaFiscalVendaServico
    {
        /// <summary>
        /// When _contexto is set, the action runs on it and it is not disposed here, so it stays
        /// usable by the caller. Otherwise a new BancoContexto lives only for this call. The
        /// action's result passes straight through.
        /// </summary>
        private T ComContexto<T>(Func<BancoContextoBase, T> acao)
        {
            if (_contexto != null)
                return acao(_contexto);
            using (var contexto = new BancoContexto())
                return acao(contexto);
        }

        /// <summary>
        /// Writes the sales invoice (TBL_NOTAS_FATURAMENTO) with the items (TBL_NOTAS_FATURAMENTO_ITENS), totals it (SP_TOTAL_NOTAS_FATURAMENTO)
        /// and ties it to the other note it came from (TBL_NOTAS_EMITIDAS.CD_NOTA_PRODUTO_INDUSTRIALIZADO); returns the invoice's code.
        /// </summary>
        public int InserirNotaFiscal(NotaFiscalVenda nota, List<MaterialConsumoItens> itens, int codigoOutrasNotas)
        {
            return ComContexto(c =>
            {
                // The INSERT and SCOPE_IDENTITY run in one batch, so the identity read is the one
                // this insert created. The CAST turns the numeric result into an int. A null
                // DataEmissao takes the client's DateTime.Now, while DT_CADASTRO and
                // DT_ATUALIZACAO take the server's GETDATE().
                var codigo = c.Query<int>(
                    "INSERT INTO TBL_NOTAS_FATURAMENTO (CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_VENDEDOR, CD_FRETE, CD_STATUS, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_COMPETENCIA, DT_CADASTRO, DT_ATUALIZACAO, VL_MATERIAIS) " +
                    "VALUES (@empresa, @filial, @entidade, @forma, @carteira, @vendedor, @frete, @status, @usuario, @usuarioAt, @emissao, @competencia, GETDATE(), GETDATE(), @materiais); SELECT CAST(SCOPE_IDENTITY() AS INT)",
                    new DataParameter("empresa", nota.CodigoEmpresa), new DataParameter("filial", nota.CodigoFilial), new DataParameter("entidade", nota.CodigoEntidade),
                    new DataParameter("forma", nota.CodigoFormaPagamento), new DataParameter("carteira", nota.CodigoCarteira), new DataParameter("vendedor", nota.CodigoVendedor),
                    new DataParameter("frete", nota.CodigoFrete), new DataParameter("status", (int)nota.Status), new DataParameter("usuario", nota.CodigoUsuario),
                    new DataParameter("usuarioAt", nota.CodigoUsuarioAtualizou), new DataParameter("emissao", nota.DataEmissao ?? DateTime.Now),
                    new DataParameter("competencia", nota.DataCompetencia), new DataParameter("materiais", nota.ValorMateriais)).First();
                // The counter is pre-incremented, so the items get CD_ITEM 1..n in list order, for
                // example 1, 2 and 3 for three items. An empty list inserts no items, but the
                // totals and the link still run.
                var item = 0;
                foreach (var i in itens)
                    c.Execute("INSERT INTO TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DT_CADASTRO, DT_ATUALIZACAO) " +
                        "VALUES (@lancamento, @item, @material, @descricao, @quantidade, @unitario, @total, GETDATE(), GETDATE())",
                        new DataParameter("lancamento", codigo), new DataParameter("item", ++item), new DataParameter("material", i.CodigoMaterial), new DataParameter("descricao", i.DescricaoMaterial),
                        new DataParameter("quantidade", i.NumeroQuantidadeApontada), new DataParameter("unitario", i.ValorUnitario), new DataParameter("total", i.ValorTotal));
                // The totals procedure runs after every item has been inserted, so it sees all of
                // them.
                c.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO @lancamento", new DataParameter("lancamento", codigo));
                // The link comes last. If codigoOutrasNotas matches no note, nothing is updated,
                // and the invoice and its code still stand.
                c.Execute("UPDATE TBL_NOTAS_EMITIDAS SET CD_NOTA_PRODUTO_INDUSTRIALIZADO = @lancamento WHERE CD_NOTA = @nota",
                    new DataParameter("lancamento", codigo), new DataParameter("nota", codigoOutrasNotas));
                return codigo;
            });
        }

        /// <summary>
        /// The document (sales invoice or other note) has a controlled product (TBL_MATERIAIS.X_CONTROLADO) while the carrier has no valid
        /// Federal Police licence (TBL_ENTIDADES_DADOS_ADICIONAIS: NR_LICENCA_PF with DT_LICENCA_PF not past).
        /// </summary>
        public bool ValidarExisteMaterialControladoTransporteSemLicenca(int codigoLancamento, int codigoTransportadora, OrigemLancamento origem)
        {
            var itens = origem == OrigemLancamento.OutrasNotas ? "TBL_NOTAS_EMITIDAS_ITENS I WHERE I.CD_NOTA" : "TBL_NOTAS_FATURAMENTO_ITENS I WHERE I.CD_LANCAMENTO";
            return ComContexto(c =>
            {
                var controlado = c.Query<int>($"SELECT COUNT(*) FROM {itens} = @codigo AND EXISTS (SELECT 1 FROM TBL_MATERIAIS M WHERE M.CD_MATERIAL = I.CD_MATERIAL AND M.X_CONTROLADO = 1)",
                    new DataParameter("codigo", codigoLancamento)).First() > 0;
                // When no item is controlled, the carrier is not looked up at all and the answer
                // is false.
                if (!controlado)
                    return false;
                // A licence counts when its number is non-empty and its date is null or not before
                // today's date. Because only the date is compared, a licence ending today is still
                // valid, and a null date never expires.
                var licenciada = c.Query<int>("SELECT COUNT(*) FROM TBL_ENTIDADES_DADOS_ADICIONAIS WHERE CD_ENTIDADE = @transportadora AND ISNULL(NR_LICENCA_PF, '') <> '' AND (DT_LICENCA_PF IS NULL OR DT_LICENCA_PF >= CONVERT(DATE, GETDATE()))",
                    new DataParameter("transportadora", codigoTransportadora)).First() > 0;
                // The answer is inverted: true means a controlled item is about to travel with an
                // unlicensed carrier.
                return !licenciada;
            });
        }

        /// <summary>The item's relieved ICMS ST (VL_ICMS_ST_DESONERADO): its ICMS ST when its CME deducts relieved ICMS (X_DEDUZIR_ICMS_DESONERADO), else 0.</summary>
        public void RecalcularDesoneradoIcmsSt(int codigoLancamento, int codigoItem)
        {
            // Only the one item is updated. The LEFT JOIN means an item with no CME, or with a CME
            // code not found, takes ISNULL 0 and gets 0. For example, with VL_ICMS_SUBST 150 the
            // item gets 150 when the flag is 1 and 0 when it is 0.
            ComContexto(c => c.Execute(
                "UPDATE I SET VL_ICMS_ST_DESONERADO = CASE WHEN ISNULL(C.X_DEDUZIR_ICMS_DESONERADO, 0) = 1 THEN ISNULL(I.VL_ICMS_SUBST, 0) ELSE 0 END " +
                "FROM TBL_NOTAS_FATURAMENTO_ITENS I LEFT JOIN TBL_CME C ON C.CD_CME = I.CD_CME WHERE I.CD_LANCAMENTO = @lancamento AND I.CD_ITEM = @item",
                new DataParameter("lancamento", codigoLancamento), new DataParameter("item", codigoItem)));
        }
    }
}
