/*
 * Checks the two query helpers AppViewModel provides, GetRecordsetValue and GetDataSet, against a
 * schema rebuilt from Financeiro/schema.sql. A nested subclass points AbrirContexto at that schema
 * and republishes the base's helpers as public so the test can call them. xUnit creates a new
 * instance of the class for each fact, so the constructor's rebuild and Dispose's drop bracket
 * every test.
 */
using System;
using System.IO;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Design.ViewModels;
using Xunit;

namespace Mivorio.Empresarial.Design.Tests
{
    /// <summary>
    /// The reads 026's module Funcoes makes through its FuncoesViewModel (a subclass handing the base's
    /// members on, as here), on the local PostgreSQL test database.
    /// </summary>
    public sealed class AppViewModelTests : IDisposable
    {
        /// <summary>
        /// This is the schema name given to every connection here; the constructor drops and
        /// recreates it, so no other test class may use the same name.
        /// </summary>
        private const string Esquema = "mivorio_design_app";

        private sealed class FuncoesViewModel : AppViewModel
        {
            /// <summary>
            /// Every read opens its context through this override, so each query runs with the test
            /// schema on its search path.
            /// </summary>
            protected override BancoContextoBase AbrirContexto() => new BancoContexto(BancoTestes.Opcoes(Esquema));

            public new T GetRecordsetValue<T>(string fieldName, string tableName = "", string where = "") => base.GetRecordsetValue<T>(fieldName, tableName, where);

            public new System.Data.DataSet GetDataSet(string sql, string tableName = "DATASET") => base.GetDataSet(sql, tableName);
        }

        public AppViewModelTests()
        {
            BancoTestes.RecriarEsquema(Esquema);
            // Runs the script copied to the test output folder, and the assertions below depend on
            // the rows it inserts.
            using (var contexto = new BancoContexto(BancoTestes.Opcoes(Esquema)))
                contexto.ExecutarComando(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Financeiro", "schema.sql")));
        }

        public void Dispose() => BancoTestes.ApagarEsquema(Esquema);

        [Fact]
        public void ValorDoCampoEDadosDaConsulta()
        {
            var vm = new FuncoesViewModel();

            Assert.Equal("BIA", vm.GetRecordsetValue<string>("DS_USUARIO", "TBL_USUARIOS", "CD_CODUSUARIO = 2"));
            Assert.Equal(20, vm.GetRecordsetValue<int>("CD_CONTA_CORRENTE", "TBL_USUARIOS", "CD_CODUSUARIO = 2"));
            // No row, or a null field, gives the default.
            Assert.Equal(0, vm.GetRecordsetValue<int>("CD_CONTA_CORRENTE", "TBL_USUARIOS", "CD_CODUSUARIO = 3"));
            // For a reference type the default is null, so a missing row yields null and not an
            // empty string.
            Assert.Null(vm.GetRecordsetValue<string>("DS_USUARIO", "TBL_USUARIOS", "CD_CODUSUARIO = 99"));
            // Without a table, the expression alone (the server's date).
            Assert.Equal(DateTime.Today, vm.GetRecordsetValue<DateTime>("CURRENT_DATE AS DT_SERVIDOR").Date);

            // The second argument names the DataTable inside the returned DataSet, and the next
            // line looks the table up by that name.
            var dados = vm.GetDataSet("SELECT CD_CODUSUARIO, DS_USUARIO FROM TBL_USUARIOS ORDER BY CD_CODUSUARIO", "SEL_USUARIOS_PESQUISA_SIMPLIFICADA");
            var tabela = dados.Tables["SEL_USUARIOS_PESQUISA_SIMPLIFICADA"];
            Assert.Equal(3, tabela.Rows.Count);
            // Rows keep the ORDER BY order, so index 2 is the row with the third code.
            Assert.Equal("CAIO", tabela.Rows[2]["DS_USUARIO"]);
        }
    }
}
