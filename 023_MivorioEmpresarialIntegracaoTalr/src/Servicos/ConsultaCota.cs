/*
 * Queries a traveler's quota from the remote API for a billing launch and stores the result in the
 * quota tables. Consultar(int) loads and validates the client entity from the database, then
 * passes it to Consultar(entidade, ...). That overload picks the international or national
 * parameter set by the Estrangeiro flag, calls the API and persists the returned quota;
 * ConsultarSemCadastro does the same lookup without persisting. Persistence updates or inserts the
 * header row keyed by launch, then upserts one product row per returned product under that
 * header's code. Failures inside the query methods are shown in message boxes and turned into a
 * null result.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;
using nMivorio.Utils;
using Mivorio.Empresarial.IntegracaoTalroLix.Entidades;
using Mivorio.Empresarial.IntegracaoTalroLix.Excecoes;
using Mivorio.Empresarial.IntegracaoTalroLix.Model;
using Mivorio.Empresarial.IntegracaoTalroLix.Parametros;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Servicos
{
    using Utilitarios = nMivorio.Utils.Utilitarios;

    public class ConsultaCota : ServicoModel
    {
        public ConsultaCota(ApiSerPro api, int codigoUsuario) : base(api, codigoUsuario)
        {
        }

        /// <summary>
        /// Método que consulta a cota do viajante e grava os dados no lançamento
        /// </summary>
        public CotaViajante Consultar(int codigoLancamento)
        {
            // Runs outside the try in the overload below, so a missing entity or the
            // incomplete-registration exception for foreign clients propagates to the caller
            // instead of being shown in a message box.
            var entidade = BuscarEntidadeCota(codigoLancamento);

            return Consultar(entidade, codigoLancamento);
        }

        public CotaViajante Consultar(EntidadeLancamento entidade, int codigoLancamento)
        {
            try
            {
                // Estrangeiro comes from the SQL CASE built in
                // RetornarSqlConsultaEntidadeLancamento; foreign travelers are sent document data,
                // the others CPF and birth date.
                var cotaViajante = entidade.Estrangeiro
                    ? _api.BuscarCotaViajante<ParametrosCotaViajanteInternacional>(RetornarParametrosViajanteInternacional(entidade))
                    : _api.BuscarCotaViajante<ParametrosCotaViajanteNacional>(RetornarParametrosViajanteNacional(entidade));

                // Saving sits inside the try, so a database error here also ends in a message box
                // and a null return although the API call succeeded; the header row may already be
                // written when a product statement fails.
                GravarDadosCotaViajante(cotaViajante, codigoLancamento, entidade.Codigo);

                return cotaViajante;
            }
            catch (IntegracaoTalroLixException ex)
            {
                string titulo, mensagem;
                // When the API errors map to a known friendly text, that text is shown as a
                // warning under its own title; otherwise the raw exception message is shown as an
                // error.
                if (MensagensErroSerPro.TentarObterMensagemAmigavel(ex.Erros, out titulo, out mensagem))
                    MessageBox.Show(mensagem, titulo, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                else
                    MessageBox.Show(ex.Message, "Erro ao consultar cota viajante", MessageBoxButtons.OK, MessageBoxIcon.Error);

                // Null tells callers the query failed; the user has already seen the reason.
                return null;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Erro ao consultar cota viajante", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return null;
            }
        }

        /// <summary>
        /// Método que consulta a cota do viajante sem gravar os dados
        /// </summary>
        public CotaViajante ConsultarSemCadastro(EntidadeLancamento entidade)
        {
            try
            {
                // Same parameter choice as Consultar, but nothing is written to the database, so
                // no launch code is needed.
                return entidade.Estrangeiro
                    ? _api.BuscarCotaViajante<ParametrosCotaViajanteInternacional>(RetornarParametrosViajanteInternacional(entidade))
                    : _api.BuscarCotaViajante<ParametrosCotaViajanteNacional>(RetornarParametrosViajanteNacional(entidade));
            }
            catch (IntegracaoTalroLixException ex)
            {
                string titulo, mensagem;
                if (MensagensErroSerPro.TentarObterMensagemAmigavel(ex.Erros, out titulo, out mensagem))
                    MessageBox.Show(mensagem, titulo, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                else
                    MessageBox.Show(ex.Message, "Erro ao consultar cota viajante", MessageBoxButtons.OK, MessageBoxIcon.Error);

                return null;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Erro ao consultar cota viajante", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return null;
            }
        }

        private EntidadeLancamento BuscarEntidadeCota(int codigoLancamento)
        {
            var entidade = _repositorio.BuscarPorQuery<EntidadeLancamento>(RetornarSqlConsultaEntidadeLancamento(codigoLancamento));

            // A null result also covers launches whose client lacks a city, state or country row,
            // since those tables are inner-joined in the query.
            if (entidade == null)
                throw new Exception("Não foi possível localizar a entidade do lançamento para consultar a cota do viajante.");

            // Only foreign clients are checked here; national clients go to the API with whatever
            // CPF and birth date the row holds.
            if (entidade.Estrangeiro)
            {
                // Collects every missing field so the user gets a single message listing all of
                // them, e.g. a missing type and birth date yields "... Tipo de Documento do
                // Viajante, Data de Nascimento.".
                var camposPendentes = new List<string>();

                if (entidade.TipoDocumento == 0)
                    camposPendentes.Add("Tipo de Documento do Viajante");

                if (string.IsNullOrWhiteSpace(entidade.NumeroDocumento))
                    camposPendentes.Add("Número do Documento do Viajante");

                if (string.IsNullOrWhiteSpace(entidade.NomeNoDocumento))
                    camposPendentes.Add("Nome no Documento do Viajante");

                if (entidade.DataNascimento == default(DateTime))
                    camposPendentes.Add("Data de Nascimento");

                if (camposPendentes.Count > 0)
                    throw new Exception("Cliente estrangeiro com cadastro incompleto para consulta de cota. Preencha no cadastro do cliente: " + string.Join(", ", camposPendentes) + ".");
            }

            return entidade;
        }

        private ParametrosCotaViajanteInternacional RetornarParametrosViajanteInternacional(EntidadeLancamento entidade)
        {
            // Birth date is sent as yyyy-MM-dd, so 7 March 1980 becomes "1980-03-07".
            return new ParametrosCotaViajanteInternacional
            {
                Documento = new DocumentoViajante
                {
                    CodigoPaisOrigem = entidade.CodigoPais,
                    DataNascimento = entidade.DataNascimento.ToString("yyyy-MM-dd"),
                    CodigoTipo = entidade.TipoDocumento,
                    Nome = entidade.NomeNoDocumento,
                    Numero = entidade.NumeroDocumento
                }
            };
        }

        private ParametrosCotaViajanteNacional RetornarParametrosViajanteNacional(EntidadeLancamento entidade)
        {
            // The CPF passes through RemoverPontosTracosParentesesBarra before sending; the birth
            // date uses the same yyyy-MM-dd format as the international parameters.
            return new ParametrosCotaViajanteNacional
            {
                CPF = entidade.CPF.RemoverPontosTracosParentesesBarra(),
                DataNascimento = entidade.DataNascimento.ToString("yyyy-MM-dd")
            };
        }

        private void GravarDadosCotaViajante(CotaViajante cotaViajante, int codigoLancamento, int codigoEntidade)
        {
            // The header row must be saved first because its code is the foreign key every product
            // row is written under.
            var codigoCota = GravarDadosViajante(cotaViajante, codigoLancamento, codigoEntidade);

            GravarDadosProdutos(cotaViajante, codigoCota);
        }

        private int GravarDadosViajante(CotaViajante cotaViajante, int codigoLancamento, int codigoEntidade)
        {
            // Looks up an existing header for the launch, so repeated queries for one launch
            // refresh the same header instead of adding another.
            var codigoCota = _repositorio.BuscarPorQuery<int?>(RetornarSqlConsultaCota(codigoLancamento));

            // The update only changes last-sale date, balance and the update stamp; traveler name
            // and entity are set only when the row is inserted.
            if (codigoCota.HasValue)
                _repositorio.Query(RetornarSqlAtualizarDadosViajante(cotaViajante, codigoLancamento));

            // The existing code is returned when found; otherwise whatever Inserir returns becomes
            // the quota code used for the products.
            return codigoCota ?? _repositorio.Inserir(RetornarSqlInserirDadosViajante(cotaViajante, codigoLancamento, codigoEntidade));
        }

        private void GravarDadosProdutos(CotaViajante cotaViajante, int codigoCota)
        {
            // One statement per product; an empty list writes nothing, and product rows not in the
            // response are left untouched.
            foreach (var produto in cotaViajante.Produtos)
                _repositorio.Query(RetornarSqlAtualizaCadastraProduto(produto, codigoCota));
        }

        private string RetornarValorDataUltimaVenda(CotaViajante cotaViajante)
        {
            // Returns a quoted sortable timestamp such as '2023-05-10T14:30:00', or the unquoted
            // SQL keyword null when there is no date or it is DateTime.MinValue (year 1).
            return cotaViajante.DataUltimaVenda.HasValue && cotaViajante.DataUltimaVenda.Value.Year > 1
                ? "'" + cotaViajante.DataUltimaVenda.Value.ToString("s") + "'"
                : "null";
        }

        private string RetornarSqlConsultaCota(int codigoLancamento)
        {
            var sql = new StringBuilder();

            sql.AppendLine("SELECT CD_COTA as CodigoCota");
            sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE");
            sql.AppendLine($"WHERE CD_LANCAMENTO = {codigoLancamento}");

            return sql.ToString();
        }

        private string RetornarSqlConsultaEntidadeLancamento(int codigoLancamento)
        {
            var sql = new StringBuilder();

            sql.AppendLine("Select CD_ENTIDADE as Codigo,");
            sql.AppendLine("       NR_CPFCNPJ_SEM_FORMATO as CPF,       ");
            // Country comes from the traveler document type when present; otherwise the first
            // three characters of the address country's BACEN code are used.
            sql.AppendLine("\t   ISNULL(TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE.CD_PAIS, SUBSTRING(CONVERT(VARCHAR,TBL_ENDERECO_PAIS.CD_PAIS_BACEN),1,3)) as CodigoPais,");
            sql.AppendLine("\t   DS_DOCUMENTO_VIAJANTE as NumeroDocumento,");
            sql.AppendLine("\t   TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE.CD_TIPO_DOCUMENTO as TipoDocumento,");
            sql.AppendLine("\t   DT_ANIVERSARIO as DataNascimento,");
            sql.AppendLine("\t   DS_ENTIDADE as NomeNoDocumento,");
            sql.AppendLine("\t   Case");
            // Any value other than 105 marks the client as foreign; if both country sources are
            // NULL the comparison is not true and Estrangeiro is 0.
            sql.AppendLine("\t      when ISNULL(TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE.CD_PAIS, SUBSTRING(CONVERT(VARCHAR,TBL_ENDERECO_PAIS.CD_PAIS_BACEN),1,3)) <> 105");
            sql.AppendLine("\t      then 1");
            sql.AppendLine("\t   else ");
            sql.AppendLine("\t      0");
            sql.AppendLine("\t   end as Estrangeiro");
            sql.AppendLine("from TBL_ENTIDADES");
            // LEFT JOIN keeps clients with no traveler document type; the address joins are INNER,
            // so a client without a full address yields no row.
            sql.AppendLine("LEFT JOIN TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE ON TBL_CLIENTES_TIPO_DOCUMENTO_VIAJANTE.CD_CODIGO = TBL_ENTIDADES.CD_TIPO_DOCUMENTO_VIAJANTE");
            sql.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO.CD_CLIENTE = TBL_ENTIDADES.CD_ENTIDADE");
            sql.AppendLine("INNER JOIN TBL_ENDERECO_CIDADES ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_ENTIDADES.CD_CIDADE");
            sql.AppendLine("INNER JOIN TBL_ENDERECO_ESTADOS ON TBL_ENDERECO_ESTADOS.CD_ESTADO = TBL_ENDERECO_CIDADES.CD_ESTADO");
            sql.AppendLine("INNER JOIN TBL_ENDERECO_PAIS ON TBL_ENDERECO_PAIS.CD_PAIS = TBL_ENDERECO_ESTADOS.CD_PAIS");
            sql.AppendLine($"WHERE TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = {codigoLancamento}");
            // If several rows match the launch, the highest entity code is listed first.
            sql.AppendLine("ORDER BY TBL_ENTIDADES.CD_ENTIDADE desc");

            return sql.ToString();
        }

        private string RetornarSqlAtualizarDadosViajante(CotaViajante cotaViajante, int codigoLancamento)
        {
            var sql = new StringBuilder();

            sql.AppendLine("UPDATE TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE");
            // No quotes are added around the date here because RetornarValorDataUltimaVenda
            // already quotes it or yields null.
            sql.AppendLine("   SET DT_ULTIMA_VENDA = " + RetornarValorDataUltimaVenda(cotaViajante) + ",");
            sql.AppendLine("       VL_SALDO_COTA = " + Utilitarios.FormatarValorBanco(cotaViajante.SaldoCota) + ",");
            // Stamps use the local machine time in sortable format.
            sql.AppendLine("       DT_ATUALIZACAO = '" + DateTime.Now.ToString("s") + "',");
            sql.AppendLine($"       CD_USUARIOAT = {_codigoUsuario}");
            sql.AppendLine($" WHERE CD_LANCAMENTO = {codigoLancamento}");

            return sql.ToString();
        }

        private string RetornarSqlInserirDadosViajante(CotaViajante cotaViajante, int codigoLancamento, int codigoEntidade)
        {
            var sql = new StringBuilder();

            sql.AppendLine("INSERT INTO TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE(CD_LANCAMENTO     ,CD_ENTIDADE     ,DT_ULTIMA_VENDA                               ,VL_SALDO_COTA                                           ,DS_NOME_VIAJANTE             ,DT_CADASTRO                   ,DT_ATUALIZACAO                ,CD_USUARIO      ,CD_USUARIOAT    )");
            // Doubling single quotes keeps names like O'Neil inside the string literal; a null
            // name is formatted by string.Format as an empty string, giving ''.
            sql.AppendLine(string.Format("                                        VALUES({0},{1},{2},{3},'{4}','{5}','{6}',{7},{8})",
                codigoLancamento,
                codigoEntidade,
                RetornarValorDataUltimaVenda(cotaViajante),
                Utilitarios.FormatarValorBanco(cotaViajante.SaldoCota),
                cotaViajante.NomeViajante?.Replace("'", "''"),
                DateTime.Now.ToString("s"),
                DateTime.Now.ToString("s"),
                _codigoUsuario,
                _codigoUsuario));

            return sql.ToString();
        }

        private string RetornarSqlAtualizaCadastraProduto(CotaProduto produto, int codigoCota)
        {
            var sql = new StringBuilder();

            // The server decides between update and insert in one batch, keyed on the quota code
            // and product code pair.
            sql.AppendLine("IF exists(Select *");
            sql.AppendLine("          from TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS");
            sql.AppendLine($"          where CD_COTA = {codigoCota} AND");
            sql.AppendLine($"             CD_PRODUTO = {produto.CodigoProduto})");
            sql.AppendLine("BEGIN");
            sql.AppendLine(RetornarSqlAtualizarProduto(produto, codigoCota));
            sql.AppendLine("END");
            sql.AppendLine("ELSE");
            sql.AppendLine("BEGIN");
            sql.AppendLine(RetornarSqlInserirProduto(produto, codigoCota));
            sql.AppendLine("END");

            return sql.ToString();
        }

        private string RetornarSqlAtualizarProduto(CotaProduto produto, int codigoCota)
        {
            var sql = new StringBuilder();

            sql.AppendLine("UPDATE TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS");
            // Quantity goes through FormatarValorBanco, the same helper used for the quota
            // balance, before being placed in the statement.
            sql.AppendLine("   SET NR_QUANTIDADE = " + Utilitarios.FormatarValorBanco(produto.Quantidade) + ",");
            sql.AppendLine("       DT_ATUALIZACAO = '" + DateTime.Now.ToString("s") + "',");
            sql.AppendLine($"       CD_USUARIOAT = {_codigoUsuario}");
            sql.AppendLine($" WHERE CD_COTA = {codigoCota} AND");
            sql.AppendLine($"       CD_PRODUTO = {produto.CodigoProduto}");

            return sql.ToString();
        }

        private string RetornarSqlInserirProduto(CotaProduto produto, int codigoCota)
        {
            var sql = new StringBuilder();

            sql.AppendLine("INSERT INTO TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS(CD_COTA     ,CD_PRODUTO             ,NR_QUANTIDADE                                       ,DT_CADASTRO                   ,DT_ATUALIZACAO                ,CD_USUARIO      ,CD_USUARIOAT    )");
            sql.AppendLine(string.Format("                                                 VALUES({0},{1},{2},'{3}','{4}',{5},{6})",
                codigoCota,
                produto.CodigoProduto,
                Utilitarios.FormatarValorBanco(produto.Quantidade),
                DateTime.Now.ToString("s"),
                DateTime.Now.ToString("s"),
                _codigoUsuario,
                _codigoUsuario));

            return sql.ToString();
        }
    }
}
