/*
 * Submits one billing entry as a sale through ApiSerPro and records the result in the database.
 * Processar first deletes any stored result that was cancelled, then skips the entry if a stored
 * result remains. Otherwise BuscarVenda builds ParametrosVenda from SQL queries over the invoice,
 * its items and its client. _api.ProcessarVenda sends that request, and GravarVenda inserts the
 * returned header and, when present, the DARF. Each SQL statement is built as text with the entry
 * code inlined, intermediate objects are logged as JSON through LogServico, and any exception is
 * shown in a message box and returned as null.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.IntegracaoTalroLix.Entidades;
using Mivorio.Empresarial.IntegracaoTalroLix.Enumeradores;
using Mivorio.Empresarial.IntegracaoTalroLix.Model;
using Mivorio.Empresarial.IntegracaoTalroLix.Parametros;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Servicos
{
    public class ProcessaVenda : ServicoModel
    {
        public ProcessaVenda(ApiSerPro api, int codigoUsuario)
            : base(api, codigoUsuario)
        {
        }

        /// <summary>
        /// Builds the request with five queries for one entry: the controlled products, the invoice
        /// rate, the domestic total, the imported total and the client. The SQL groups by product
        /// code, rate and unit capacity, so one code can return several rows when its materials
        /// have different capacities. The LINQ GroupBy merges those rows, so (5, 2.00, 40.00) and
        /// (5, 1.50, 30.00) become (5, 3.50, 70.00).
        /// </summary>
        private ParametrosVenda BuscarVenda(int codigoLancamento)
        {
            List<Produto> produtos = _repositorio
                        .BuscarTodosPorQuery<Produto>(RetornarSqlPesquisaProdutosControlados(codigoLancamento))
                        .ToList().GroupBy(x => x.CodigoProduto)
                            .Select(y => new Produto
                            {
                                CodigoProduto = y.First().CodigoProduto,
                                Quantidade = y.Sum(z => z.Quantidade),
                                ValorTotal = y.Sum(z => z.ValorTotal)
                            }).ToList();

            // Both totals use the same per-item formula as the product values, so all amounts are
            // invoice values divided by the invoice rate.
            return new ParametrosVenda
            {
                ValorDolarUtilizado = _repositorio.BuscarPorQuery<decimal>(RetornarSqlPesquisaCotacaoNota(codigoLancamento)),
                ValorTotalItensNacionais = _repositorio.BuscarPorQuery<decimal>(RetornarSqlPesquisaTotalProdutos(codigoLancamento, false)),
                ValorTotalItensImportados = _repositorio.BuscarPorQuery<decimal>(RetornarSqlPesquisaTotalProdutos(codigoLancamento, true)),
                Produtos = produtos,
                Cliente = RetornarCliente(codigoLancamento)
            };
        }

        /// <summary>
        /// Inserir's return value becomes the DARF row's CD_LANCAMENTO_TALROLIX, so the header must
        /// be written first; a sale without a DARF stores only the header.
        /// </summary>
        private void GravarVenda(int codigoLancamento, VendaProcessada venda)
        {
            var codigoLancamentoTalroLix = _repositorio.Inserir(RetornarSqlInsercaoCabecalhoNota(codigoLancamento, venda));

            if (venda.Darf != null)
            {
                _repositorio.Query(RetornarSqlInsercaoDarf(codigoLancamentoTalroLix, venda.Darf));
            }
        }

        /// <summary>
        /// Foreign travellers are identified by document alone: the country, the type, the number
        /// as stored, the birth date as yyyy-MM-dd and the client name. No CPF is set.
        /// </summary>
        private ViajanteParametro RetornarParametrosViajanteInternacional(EntidadeLancamento entidade)
        {
            return new ViajanteParametro
            {
                Documento = new DocumentoViajante
                {
                    CodigoPaisOrigem = entidade.CodigoPais,
                    CodigoTipo = entidade.TipoDocumento,
                    Numero = entidade.NumeroDocumento,
                    DataNascimento = entidade.DataNascimento.ToString("yyyy-MM-dd"),
                    Nome = entidade.NomeNoDocumento
                }
            };
        }

        /// <summary>
        /// Domestic travellers send the CPF and the document number reduced to digits, so
        /// "123.456.789-00" becomes "12345678900". Birth date and name are not set on this path.
        /// </summary>
        private ViajanteParametro RetornarParametrosViajanteNacional(EntidadeLancamento entidade)
        {
            return new ViajanteParametro
            {
                CPF = RetornarValorNumericoTexto(entidade.CPF),
                Documento = new DocumentoViajante
                {
                    CodigoPaisOrigem = entidade.CodigoPais,
                    CodigoTipo = entidade.TipoDocumento,
                    Numero = RetornarValorNumericoTexto(entidade.NumeroDocumento)
                }
            };
        }

        /// <summary>
        /// Loads the invoice's client row, logs it, chooses the international or domestic builder
        /// by the Estrangeiro flag computed in SQL, and logs the object it built.
        /// </summary>
        private ViajanteParametro RetornarCliente(int codigoLancamento)
        {
            var result = _repositorio.BuscarPorQuery<EntidadeLancamento>(RetornarSqlConsultaEntidadeLancamento(codigoLancamento));
            LogServico.InserirLog($"ResultadoSqlCliente:[{JsonConvert.SerializeObject(result)}]", codigoLancamento, ServicosApi.Venda);

            ViajanteParametro cliente;

            // Estrangeiro is 1 when the document country, or the address country if no document
            // country is set, is not 105.
            if (result.Estrangeiro)
                cliente = RetornarParametrosViajanteInternacional(result);
            else
                cliente = RetornarParametrosViajanteNacional(result);

            LogServico.InserirLog($"ObjetoClienteGerado:[{JsonConvert.SerializeObject(cliente)}]", codigoLancamento, ServicosApi.Venda);
            return cliente;
        }

        /// <summary>
        /// Removes every character that is not a digit; a null dado throws at ToString.
        /// </summary>
        private string RetornarValorNumericoTexto(string dado)
        {
            return new Regex("[^\\d]").Replace(dado.ToString(), "");
        }

        /// <summary>
        /// Returns the API result for a sale sent now. It returns null when the entry already has a
        /// non-cancelled stored result or when any step throws.
        /// </summary>
        public VendaProcessada Processar(int codigoLancamento)
        {
            try
            {
                // The cancelled result is deleted before the existence check so that the entry is
                // sent again; in the reverse order the cancelled row would count as existing and
                // the entry would be skipped.
                if (VerificarLancamentoCancelado(codigoLancamento))
                {
                    ExcluirLancamento(codigoLancamento);
                }

                // Finds any stored result for the entry; null means none is recorded yet, so the
                // sale is built and sent.
                var notaExistente = _repositorio.
                        BuscarPorQuery<int?>(RetornarSqlPesquisaLancamentoExistente(codigoLancamento));

                if (notaExistente == null)
                {
                    var parametros = BuscarVenda(codigoLancamento);

                    LogServico.InserirLog($@"ObjetoVendaGerado:[{JsonConvert.SerializeObject(parametros)}]", codigoLancamento, ServicosApi.Venda);

                    // If the API call throws, nothing is recorded, so a later call for the same
                    // entry tries again.
                    var venda = _api.ProcessarVenda(parametros, codigoLancamento);

                    GravarVenda(codigoLancamento, venda);

                    return venda;
                }
                else return null;
            }
            catch (Exception ex)
            {
                // Errors are shown in a modal dialog and not rethrown, so callers only ever see
                // null.
                MessageBox.Show(ex.Message, "Erro ao processar a venda", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return null;
            }
        }

        /// <summary>
        /// True when a stored result for the entry has DT_CANCELAMENTO set.
        /// </summary>
        private bool VerificarLancamentoCancelado(int codigoLancamento)
        {
            var notaExistente = _repositorio.
                        BuscarPorQuery<int?>(RetornarSqlPesquisaLancamentoExistenteCancelado(codigoLancamento));

            return notaExistente != null;
        }

        /// <summary>
        /// DARF rows go first because their delete finds them by joining to the header row, which
        /// must still exist.
        /// </summary>
        private void ExcluirLancamento(int codigoLancamento)
        {
            _repositorio.
                ExecutarComando(RetornarSqlExclusaoLancamentoDarf(codigoLancamento));

            _repositorio.
                ExecutarComando(RetornarSqlExclusaoLancamento(codigoLancamento));
        }

        #region Comandos SQL

        /// <summary>
        /// Builds the header INSERT: the sale date and both timestamps use the sortable "s" format
        /// (yyyy-MM-ddTHH:mm:ss), and the current user fills both user columns.
        /// </summary>
        private string RetornarSqlInsercaoCabecalhoNota(int codigoLancamento, VendaProcessada venda)
        {
            StringBuilder sql = new StringBuilder();
            sql.AppendLine("INSERT INTO TBL_NOTAS_FATURAMENTO_TALROLIX(CD_LANCAMENTO     ,DT_VENDA                         ,DS_ID_VENDA                  ,DT_CADASTRO                  ,DT_ATUALIZACAO                ,CD_USUARIO      ,CD_USUARIOAT    )");
            // Single quotes in the sale id are doubled so the literal stays closed: a'b is written
            // as 'a''b'.
            sql.AppendLine($"                                      VALUES({codigoLancamento},'{venda.DataVenda.ToString("s")}','{venda.IndentificacaoVenda?.Replace("'", "''")}','{DateTime.Now.ToString("s")}','{DateTime.Now.ToString("s")}',{_codigoUsuario},{_codigoUsuario})");

            return sql.ToString();
        }

        /// <summary>
        /// Builds the DARF INSERT: the PDF bytes are stored as Base64 text and the receipt code and
        /// value are inlined as numbers.
        /// </summary>
        private string RetornarSqlInsercaoDarf(int codigoLancamentoTalroLix, Darf darf)
        {
            StringBuilder sql = new StringBuilder();
            sql.AppendLine("INSERT INTO TBL_NOTAS_FATURAMENTO_TALROLIX_DARF(CD_LANCAMENTO_TALROLIX,CD_RECEITA          ,DT_VENCIMENTO                        ,DS_NUMERO_DARF      ,DS_PDF                              ,VL_DARF                                 ,DT_CADASTRO                   ,DT_ATUALIZACAO                ,CD_USUARIO      ,CD_USUARIOAT    )");
            // A decimal comma from the current culture is turned into a point for SQL, so 12,34 is
            // written as 12.34.
            sql.AppendLine($"                                           VALUES({codigoLancamentoTalroLix}       ,{darf.CodigoReceita},'{ darf.DataVencimento.ToString("s")}','{darf.Numero?.Replace("'", "''")}','{Convert.ToBase64String(darf.PDF)}',{darf.Valor.ToString().Replace(",", ".")},'{DateTime.Now.ToString("s")}','{DateTime.Now.ToString("s")}',{_codigoUsuario},{_codigoUsuario})");

            return sql.ToString();
        }

        /// <summary>
        /// Reads the invoice's client. NumeroDocumento is the traveller document when the address
        /// country is not 105. For 105 it falls back to the CPF/CNPJ when no traveller document is
        /// set. TipoDocumento defaults to 1 when the client has no document type.
        /// </summary>
        private string RetornarSqlConsultaEntidadeLancamento(int codigoLancamento)
        {
            StringBuilder sql = new StringBuilder();
            sql.AppendLine("SELECT CD_ENTIDADE AS Codigo,");
            sql.AppendLine("       NR_CPFCNPJ AS CPF,       ");
            // The traveller document's country is preferred; otherwise the first three digits of
            // the address country's BACEN code are used.
            sql.AppendLine("       ISNULL(TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE.CD_PAIS, SUBSTRING(CONVERT(VARCHAR,TBL_ENDERECO_PAIS.CD_PAIS_BACEN),1,3)) AS CodigoPais,");
            sql.AppendLine("       CASE");
            sql.AppendLine("           WHEN SUBSTRING(CONVERT(VARCHAR, TBL_ENDERECO_PAIS.CD_PAIS_BACEN), 1, 3) <> '105' THEN DS_DOCUMENTO_VIAJANTE");
            sql.AppendLine("           WHEN (DS_DOCUMENTO_VIAJANTE IS NULL OR DS_DOCUMENTO_VIAJANTE LIKE '') THEN NR_CPFCNPJ");
            sql.AppendLine("           ELSE DS_DOCUMENTO_VIAJANTE");
            sql.AppendLine("       END AS NumeroDocumento,");
            sql.AppendLine("       ISNULL(TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE.CD_TIPO_DOCUMENTO, 1) AS TipoDocumento,");
            sql.AppendLine("       DT_ANIVERSARIO AS DataNascimento,");
            sql.AppendLine("       DS_ENTIDADE AS NomeNoDocumento,");
            sql.AppendLine("       CASE");
            sql.AppendLine("           WHEN ISNULL(TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE.CD_PAIS, SUBSTRING(CONVERT(VARCHAR,TBL_ENDERECO_PAIS.CD_PAIS_BACEN),1,3)) <> 105");
            sql.AppendLine("       THEN 1");
            sql.AppendLine("       ELSE ");
            sql.AppendLine("           0");
            sql.AppendLine("       END AS Estrangeiro");
            sql.AppendLine("FROM TBL_ENTIDADES");
            // The inner joins through city, state and country drop the client whenever any link in
            // that address chain is missing, leaving no row.
            sql.AppendLine("LEFT JOIN TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE ON TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE.CD_CODIGO = TBL_ENTIDADES.CD_TIPO_DOCUMENTO_VIAJANTE");
            sql.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO.CD_CLIENTE = TBL_ENTIDADES.CD_ENTIDADE");
            sql.AppendLine("INNER JOIN TBL_ENDERECO_CIDADES ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_ENTIDADES.CD_CIDADE");
            sql.AppendLine("INNER JOIN TBL_ENDERECO_ESTADOS ON TBL_ENDERECO_ESTADOS.CD_ESTADO = TBL_ENDERECO_CIDADES.CD_ESTADO");
            sql.AppendLine("INNER JOIN TBL_ENDERECO_PAIS ON TBL_ENDERECO_PAIS.CD_PAIS = TBL_ENDERECO_ESTADOS.CD_PAIS");
            sql.AppendLine($"WHERE TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = {codigoLancamento}");

            // The SQL text is logged before it runs, next to the row logged in RetornarCliente.
            LogServico.InserirLog($"SqlBuscaCliente:[{sql}]", codigoLancamento, ServicosApi.Venda);

            return sql.ToString();
        }

        /// <summary>
        /// Reads the invoice's exchange rate; the CONVERT to decimal(18,2) rounds it to two places.
        /// </summary>
        private string RetornarSqlPesquisaCotacaoNota(int codigoLancamento)
        {
            StringBuilder sql = new StringBuilder();
            sql.AppendLine("SELECT CONVERT(decimal(18,2),VL_COTACAO)");
            sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO");
            sql.AppendLine($"WHERE CD_LANCAMENTO = {codigoLancamento}");

            return sql.ToString();
        }

        /// <summary>
        /// Matches a stored result whether cancelled or not; Processar runs this only after
        /// cancelled rows have been deleted.
        /// </summary>
        private string RetornarSqlPesquisaLancamentoExistente(int codigoLancamento)
        {
            StringBuilder sql = new StringBuilder();
            sql.AppendLine("SELECT CD_LANCAMENTO_TALROLIX");
            sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_TALROLIX");
            sql.AppendLine($"WHERE CD_LANCAMENTO = {codigoLancamento}");

            return sql.ToString();
        }

        /// <summary>
        /// Only materials with NR_TIPO_PRODUTO_TALROLIX &gt; 0 are included. Quantity is
        /// multiplied by unit capacity when one is set: 3 units of 0.75 give 2.25. Each item's
        /// value is net of item and shared discounts plus additions, divided by the rate, and
        /// rounded to 2 decimals: (110.00 − 10.00) / 5.00 = 20.00.
        /// </summary>
        private string RetornarSqlPesquisaProdutosControlados(int codigoLancamento)
        {
            StringBuilder sql = new StringBuilder();
            sql.AppendLine("SELECT TBL_MATERIAIS.NR_TIPO_PRODUTO_TALROLIX as CodigoProduto,");
            // Capacity is a GROUP BY column, so the multiplier applies per capacity group; a
            // material with no unit row multiplies by 1.
            sql.AppendLine("       CONVERT(decimal(18,2),ROUND((SUM(TBL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE)) * IIF(NR_TIPO_PRODUTO_TALROLIX <> 0 AND TBL_MATERIAIS_UNIDADE.NR_CAPACIDADE is not null,TBL_MATERIAIS_UNIDADE.NR_CAPACIDADE,1),2)) as Quantidade,");
            // Each item is rounded before the SUM, so two items of 10.005 give 10.01 + 10.01 =
            // 20.02 rather than 20.01.
            sql.AppendLine("	    CONVERT(decimal(18,2),SUM(ROUND((TBL_NOTAS_FATURAMENTO_ITENS.VL_TOTAL - isnull(TBL_NOTAS_FATURAMENTO_ITENS.VL_DESCONTO_ITEM,0) - ISNULL(TBL_NOTAS_FATURAMENTO_ITENS.VL_DESCONTO_RATEADO,0) + ISNULL(TBL_NOTAS_FATURAMENTO_ITENS.VL_ACRESCIMO_ITEM,0))/VL_COTACAO,2))) as ValorTotal");
            sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_ITENS");
            sql.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO");
            sql.AppendLine("INNER JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL AND");
            sql.AppendLine("                            TBL_MATERIAIS.NR_TIPO_PRODUTO_TALROLIX > 0");
            sql.AppendLine("LEFT JOIN TBL_MATERIAIS_UNIDADE ON TBL_MATERIAIS_UNIDADE.CD_UNIDADE = TBL_MATERIAIS.CD_UNIDADE");
            sql.AppendLine($"WHERE TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = {codigoLancamento} ");
            sql.AppendLine("GROUP BY NR_TIPO_PRODUTO_TALROLIX ,VL_COTACAO,TBL_MATERIAIS_UNIDADE.NR_CAPACIDADE");

            return sql.ToString();
        }

        /// <summary>
        /// Applies the same per-item value as the products query, but over every material in the
        /// entry, controlled or not; false keeps origin 0 and true keeps every other origin.
        /// </summary>
        private string RetornarSqlPesquisaTotalProdutos(int codigoLancamento, bool buscarProdutosImportados)
        {
            StringBuilder sql = new StringBuilder();
            sql.AppendLine("SELECT CONVERT(decimal(18,2),SUM(ROUND((TBL_NOTAS_FATURAMENTO_ITENS.VL_TOTAL - isnull(TBL_NOTAS_FATURAMENTO_ITENS.VL_DESCONTO_ITEM,0) - ISNULL(TBL_NOTAS_FATURAMENTO_ITENS.VL_DESCONTO_RATEADO,0) + ISNULL(TBL_NOTAS_FATURAMENTO_ITENS.VL_ACRESCIMO_ITEM,0))/VL_COTACAO,2))) as ValorTotal");
            sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_ITENS");
            sql.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO");
            sql.AppendLine("INNER JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL");
            // A NULL origin satisfies neither IN(0) nor NOT IN(0), so such items appear in neither
            // total.
            sql.AppendLine($"WHERE NR_ORIGEM_MERCADORIA_TALROLIX {((buscarProdutosImportados) ? "NOT" : "")} IN(0) AND");
            sql.AppendLine($"      TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = {codigoLancamento}");
            // All items of one entry share the invoice rate, so this yields one row, or no row
            // when no item matches the origin filter.
            sql.AppendLine("GROUP BY VL_COTACAO");

            return sql.ToString();
        }

        /// <summary>
        /// DARF rows hold only the header key, so the join to the header is how rows for this entry
        /// are found.
        /// </summary>
        private string RetornarSqlExclusaoLancamentoDarf(int codigoLancamento)
        {
            StringBuilder sql = new StringBuilder();
            sql.AppendLine("DELETE DARF ");
            sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_TALROLIX_DARF DARF");
            sql.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO_TALROLIX ON TBL_NOTAS_FATURAMENTO_TALROLIX.CD_LANCAMENTO_TALROLIX = DARF.CD_LANCAMENTO_TALROLIX");
            sql.AppendLine($"WHERE TBL_NOTAS_FATURAMENTO_TALROLIX.CD_LANCAMENTO = {codigoLancamento}");

            return sql.ToString();
        }

        private string RetornarSqlExclusaoLancamento(int codigoLancamento)
        {
            StringBuilder sql = new StringBuilder();
            sql.AppendLine("DELETE FROM TBL_NOTAS_FATURAMENTO_TALROLIX ");
            sql.AppendLine($"WHERE CD_LANCAMENTO = {codigoLancamento}");

            return sql.ToString();
        }

        /// <summary>
        /// Selects the stored result only when it has a cancellation date, which
        /// VerificarLancamentoCancelado turns into true.
        /// </summary>
        private string RetornarSqlPesquisaLancamentoExistenteCancelado(int codigoLancamento)
        {
            StringBuilder sql = new StringBuilder();
            sql.AppendLine("SELECT CD_LANCAMENTO_TALROLIX ");
            sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_TALROLIX ");
            sql.AppendLine($"WHERE CD_LANCAMENTO = {codigoLancamento} AND DT_CANCELAMENTO IS NOT NULL ");

            return sql.ToString();
        }

        #endregion
    }
}
