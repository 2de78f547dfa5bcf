/*
 * Builds a client for one company and branch from configuration rows, then offers one public
 * method per sale operation. Each of those methods creates a new service object from the shared
 * ApiSerPro instance and the user code, and returns what it returns. The constructor must run
 * first, because it loads the consumer key, secret and environment flag and passes them on through
 * Empresa. A separate method writes a stored Base64 DARF PDF to disk and opens it.
 */
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.IntegracaoTalroLix.Entidades;
using Mivorio.Empresarial.IntegracaoTalroLix.Servicos;
using System;
using System.Diagnostics;
using System.IO;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Windows.Forms;

namespace Mivorio.Empresarial.IntegracaoTalroLix
{
    public class IntegracaoTalroLix
    {
        private Empresa _empresa;
        /// <summary>
        /// Created once in the constructor and shared by every service call made through this
        /// instance.
        /// </summary>
        private ApiSerPro _api;
        private readonly Repositorio.RepositorioBase _repositorio = new Repositorio.RepositorioBase();
        private int _codigoUsuario;

        public IntegracaoTalroLix(int codigoEmpresa, int codigoFilial, int codigoUsuario, X509Certificate2 certificado)
        {
            _codigoUsuario = codigoUsuario;

            // Must come before the ApiSerPro construction, which receives _empresa; the
            // _repositorio field initializer has already run.
            _empresa = BuscarDadosEmpresa(codigoEmpresa, codigoFilial);

            _api = new ApiSerPro(_empresa, certificado, ValidaUtilizaSerpro(codigoFilial));
        }

        private Empresa BuscarDadosEmpresa(int codigoEmpresa, int codigoFilial)
        {
            // The row is read dynamically, so the property names below must match the aliases in
            // RetornarSqlDadosEmpresa; a mismatch fails only at run time.
            dynamic dbsConfiguracoes = _repositorio.BuscarPorQuery(RetornarSqlDadosEmpresa(codigoEmpresa, codigoFilial));

            var empresa = new Empresa()
            {
                Codigo = codigoEmpresa,
                CodigoFilial = codigoFilial
            };

            empresa.ConsumerKey = (string)dbsConfiguracoes.ConsumerKey;
            empresa.ConsumerSecret = (string)dbsConfiguracoes.ConsumerSecret;
            // A true flag selects Producao, false selects Desenvolvimento.
            empresa.AmbienteTrabalho = (dbsConfiguracoes.AmbienteTrabalho) ? AmbienteTrabalho.Producao : AmbienteTrabalho.Desenvolvimento;

            return empresa;
        }

        private bool ValidaUtilizaSerpro(int codigoFilial)
        {
            // Filtered by branch only, unlike the company query, which also filters by company.
            return _repositorio.BuscarPorQuery<bool>(string.Format("SELECT X_AMBIENTE_SERPRO FROM TBL_NOTAS_FATURAMENTO_CONFIGURACOES WHERE CD_FILIAL = {0}", codigoFilial));
        }

        public decimal BuscarCotacaoDolar(int codigoLancamento)
        {
            return new Servicos.CotacaoDolar(_api, _codigoUsuario).Buscar(codigoLancamento);
        }

        public DateTime? CancelarVenda(int codigoLancamento)
        {
            return new Servicos.CancelaVenda(_api, _codigoUsuario).Cancelar(codigoLancamento);
        }

        public DateTime? DevolucaoVenda(int codigoLancamento)
        {
            return new Servicos.DevolucaoVenda(_api, _codigoUsuario).Devolver(codigoLancamento);
        }

        public DateTime? EntregarVenda(int codigoLancamento)
        {
            return new Servicos.EntregaVenda(_api, _codigoUsuario).Entregar(codigoLancamento);
        }

        public bool ImprimirBoletoDarf(int codigoLancamento)
        {
            try
            {
                string strBase64 = _repositorio.BuscarPorQuery<string>(RetornarSqlPesquisaPDFDarf(codigoLancamento));

                // Whitespace-only content writes nothing, yet the method still returns true.
                if (strBase64.Trim() != "")
                {
                    // Files go under a DARFs folder in the application base directory, created on
                    // first use; launch 42 becomes DARFs\darf_42.pdf, overwritten on each call.
                    string diretorio = AppDomain.CurrentDomain.BaseDirectory + "\\DARFs\\";

                    if (!Directory.Exists(diretorio))
                    {
                        Directory.CreateDirectory(diretorio);
                    }

                    File.WriteAllBytes(diretorio + string.Format("darf_{0}.pdf", codigoLancamento), Convert.FromBase64String(strBase64));

                    // Passes the saved file's path to Process.Start to open it.
                    Process.Start(diretorio + string.Format("darf_{0}.pdf", codigoLancamento));
                }

                return true;
            }
            catch (Exception e)
            {
                // Base64 decoding, disk and launch errors all end here and return false after the
                // message box.
                MessageBox.Show(e.Message, "Erro ao imprimir darf", MessageBoxButtons.OK, MessageBoxIcon.Error);

                return false;
            }
        }

        public CotaViajante ConsultarCotaViajante(int codigoLancamento)
        {
            return new Servicos.ConsultaCota(_api, _codigoUsuario).Consultar(codigoLancamento);
        }

        public bool Processar(int codigoLancamento)
        {
            var processaVenda = new Servicos.ProcessaVenda(_api, _codigoUsuario);

            // Same call as ProcessarVenda, reduced to whether a VendaProcessada came back
            // non-null.
            return processaVenda.Processar(codigoLancamento) != null;
        }

        public CotaViajante PequisarCotacaoViajanteSemCadastro(EntidadeLancamento entidade)
        {
            return new Servicos.ConsultaCota(_api, _codigoUsuario).ConsultarSemCadastro(entidade);
        }

        public VendaProcessada ProcessarVenda(int codigoLancamento)
        {
            return new Servicos.ProcessaVenda(_api, _codigoUsuario).Processar(codigoLancamento);
        }

        private string RetornarSqlPesquisaPDFDarf(int codigoLancamento)
        {
            var strSql = new StringBuilder();

            strSql.AppendLine("SELECT DS_PDF ");
            strSql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_TALROLIX_DARF");
            // The join links each DARF row to its launch record, so the query can filter by
            // CD_LANCAMENTO.
            strSql.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO_TALROLIX ON TBL_NOTAS_FATURAMENTO_TALROLIX.CD_LANCAMENTO_TALROLIX = TBL_NOTAS_FATURAMENTO_TALROLIX_DARF.CD_LANCAMENTO_TALROLIX");
            strSql.AppendLine(string.Format("WHERE CD_LANCAMENTO = {0}", codigoLancamento));

            return strSql.ToString();
        }

        private string RetornarSqlDadosEmpresa(int codigoEmpresa, int codigoFilial)
        {
            // The value only sets the builder's starting capacity; longer SQL still grows the
            // buffer.
            var strSql = new StringBuilder(181);

            strSql.AppendLine("SELECT DS_CONSUMER_KEY_TALROLIX as ConsumerKey,");
            strSql.AppendLine("       DS_CONSUMER_SECRET_TALROLIX as ConsumerSecret, ");
            strSql.AppendLine("       X_AMBIENTE_TALROLIX as AmbienteTrabalho ");
            strSql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_CONFIGURACOES");
            // The trailing AND continues onto the branch condition on the next line.
            strSql.AppendLine(string.Format("WHERE CD_EMPRESA = {0} AND", codigoEmpresa));
            strSql.AppendLine(string.Format("      CD_FILIAL = {0}", codigoFilial));

            return strSql.ToString();
        }
    }
}
