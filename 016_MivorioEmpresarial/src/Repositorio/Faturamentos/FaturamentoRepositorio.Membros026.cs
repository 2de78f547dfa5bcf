using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Faturamento;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>The invoicing settings and the invoice lookups and updates the invoicing screens call.</summary>
    public partial class FaturamentoRepositorio
    {
        /// <summary>The branch's invoicing settings (TBL_NOTAS_FATURAMENTO_CONFIGURACOES), or null when it has none.</summary>
        public FaturamentoConfiguracao ObterConfiguracao(int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<FaturamentoConfiguracao>().FirstOrDefault(c => c.CodigoEmpresa == codigoEmpresa && c.CodigoFilial == codigoFilial);
        }

        /// <summary>How many items the invoice holds (TBL_NOTAS_FATURAMENTO_ITENS).</summary>
        public int QuantidadeItens(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int>("SELECT COUNT(*) FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = @lancamento",
                    new DataParameter("lancamento", codigoLancamento)).First();
        }

        /// <summary>
        /// Adds the text to the invoice's observation (DS_OBS), after a space when it already holds one, as the
        /// screens that import into an invoice add theirs; a blank text changes nothing.
        /// </summary>
        public void AtualizarObservacaoNota(string observacao, int codigoLancamento)
        {
            if (string.IsNullOrWhiteSpace(observacao))
                return;
            using (var contexto = new BancoContexto())
                contexto.Execute(
                    "UPDATE TBL_NOTAS_FATURAMENTO SET DS_OBS = CASE WHEN COALESCE(DS_OBS, '') = '' THEN @obs ELSE CONCAT(DS_OBS, ' ', @obs) END WHERE CD_LANCAMENTO = @lancamento",
                    new DataParameter("obs", observacao.Trim()), new DataParameter("lancamento", codigoLancamento));
        }

        /// <summary>The user who authorised the quotation (TBL_ORCAMENTOS.CD_USUARIO_AUTORIZOU), or null.</summary>
        public int? ObterCodigoUsuarioAutorizouOrcamento(int codigoOrcamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int?>("SELECT CD_USUARIO_AUTORIZOU FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO = @orcamento",
                    new DataParameter("orcamento", codigoOrcamento)).FirstOrDefault();
        }

        /// <summary>
        /// The confirmed other note (TBL_NOTAS_EMITIDAS, status 2) that imported the invoice, i.e. its return, as the
        /// invoice search lists it; 0 when there is none.
        /// </summary>
        public int BuscarCodigoNotaImportada(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int?>("SELECT MIN(CD_NOTA) FROM TBL_NOTAS_EMITIDAS WHERE CD_STATUS = 2 AND CD_NOTA_FATURAMENTO_IMPORTADA = @lancamento",
                    new DataParameter("lancamento", codigoLancamento)).FirstOrDefault() ?? 0;
        }

        /// <summary>Marks the quotation's item cancelled (X_CANCELADO) without deleting it, as a branch with fiscal-printer rules must.</summary>
        public void CancelarItemOrcamento(int codigoOrcamento, int codigoItem)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET X_CANCELADO = @cancelado WHERE CD_ORCAMENTO = @orcamento AND CD_ITEM = @item",
                    new DataParameter("cancelado", true), new DataParameter("orcamento", codigoOrcamento), new DataParameter("item", codigoItem));
        }

        /// <summary>Recomputes the invoice's header totals with the database's own procedure (SP_TOTAL_NOTAS_FATURAMENTO), as 026 runs it after item changes.</summary>
        public void ExecutarTotalizaNotaFaturamento(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO @lancamento", new DataParameter("lancamento", codigoLancamento));
        }

        /// <summary>The operation of the document type (TBL_TIPO_DOCUMENTOS.CD_OPERACAO; 1 is an entry); 0 when unknown.</summary>
        public int RetornarCodigoTipoDocumento(int codigoTipoDocumento)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int?>("SELECT CD_OPERACAO FROM TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = @tipo",
                    new DataParameter("tipo", codigoTipoDocumento)).FirstOrDefault() ?? 0;
        }

        /// <summary>
        /// The commission percentage of the material in the price table (SEL_TABELA_PRECOS_ITENS.PR_COMISSAO), the row
        /// for every payment term first; 0 when the table has no such item.
        /// </summary>
        public decimal ObterValorComissaoTabelaPrecoItem(int codigoTabelaPreco, int codigoMaterial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<decimal?>(
                    "SELECT PR_COMISSAO FROM SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = @tabela AND CD_MATERIAL = @material " +
                    "ORDER BY CASE WHEN CD_FORMA_PAGAMENTO IS NULL THEN 0 ELSE 1 END",
                    new DataParameter("tabela", codigoTabelaPreco), new DataParameter("material", codigoMaterial)).FirstOrDefault() ?? 0m;
        }

        /// <summary>The other note's FCP-ST total (the sum of its items' VL_FCP_ST), which its printed total adds; 0 without items.</summary>
        public decimal ObterValorTotalFcpOutrasNotas(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<decimal?>("SELECT SUM(VL_FCP_ST) FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = @nota",
                    new DataParameter("nota", codigoLancamento)).FirstOrDefault() ?? 0m;
        }
    }
}
