/*
 * Sets up what the Syn services' tests share: a PostgreSQL schema rebuilt with the mapped tables
 * they use, a SynApiServer and a temporary folder. The constructor makes the schema and folder
 * once, Preparar empties the tables and re-sets the static ApiSyn settings before a test, and
 * Dispose removes everything. Because all tests touch one schema and static settings, parallel
 * runs are switched off for the whole assembly and the fixture is shared through the BancoSyn
 * collection.
 */
using System;
using System.IO;
using LinqToDB;
using LinqToDB.DataProvider.PostgreSQL;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Arquivos;
using Mivorio.Empresarial.BD.Tabelas.Contabilidade;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;
using Mivorio.Empresarial.BD.Tabelas.Finaceiro;
using Mivorio.IntegracaoSyn.Api;
using Mivorio.IntegracaoSyn.Entidades;
using SynApi;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace MivorioEmpresarialIntegracaoSynS.Tests
{
    /// <summary>
    /// The ERP database the services read: the local PostgreSQL test database (stubs/ADODB/testdb-setup.sh)
    /// reached through the App.config "Empresarial" entry, in a schema of these tests whose tables are
    /// created from the data layer's mapping; and the Syn stand-in on 127.0.0.1 that ApiSyn is pointed at.
    /// </summary>
    public sealed class BancoSynFixture : IDisposable
    {
        /// <summary>
        /// This schema is dropped with CASCADE and re-created when the fixture starts, then dropped
        /// again on dispose, so tables left from an earlier run go with it.
        /// </summary>
        public const string Esquema = "mivorio_syn_testes";

        /// <summary>
        /// Each action creates one mapped table through linq2db's CreateTable, and all of them run
        /// once in the constructor. A table a test reads but that is not listed here is not created
        /// by the fixture.
        /// </summary>
        private static readonly Action<BancoContexto>[] Tabelas =
        {
            x => x.CreateTable<Empresa>(), x => x.CreateTable<Filial>(), x => x.CreateTable<Entidade>(),
            x => x.CreateTable<LogIntegracaoSyn>(), x => x.CreateTable<PlanoConta>(),
            x => x.CreateTable<Material>(), x => x.CreateTable<MaterialUnidade>(), x => x.CreateTable<Grupo>(),
            x => x.CreateTable<DadosMaterialEstoque>(), x => x.CreateTable<MaterialKardexCusto>(),
            x => x.CreateTable<ConfiguracaoExportacaoContabil>(), x => x.CreateTable<FormaPagamento>(),
            x => x.CreateTable<TituloPagar>(), x => x.CreateTable<TituloPagarBaixa>(),
            x => x.CreateTable<TituloReceber>(), x => x.CreateTable<TituloReceberBaixa>(),
            x => x.CreateTable<LancamentoContabil>(), x => x.CreateTable<HistoricoContabil>(), x => x.CreateTable<CustosDesdobrados>(),
            x => x.CreateTable<CTETransportesConhecimentoFrete>(), x => x.CreateTable<CTEFreteParcelas>(), x => x.CreateTable<ConfiguracaoCte>(),
            x => x.CreateTable<SerieNota>(), x => x.CreateTable<NaturezaMaterial>(), x => x.CreateTable<Cidade>(),
            x => x.CreateTable<EntidadeClassificacao>(), x => x.CreateTable<AtividadeFederal>(),
            x => x.CreateTable<LancamentoPdv>(), x => x.CreateTable<LancamentoPdvItens>(), x => x.CreateTable<Mivorio.Empresarial.BD.Tabelas.Pdv.ImpressoraFiscalPdv>(),
            x => x.CreateTable<PdvReducaoZ>(), x => x.CreateTable<TituloReceberParcela>(),
            x => x.CreateTable<NotaFiscal>(), x => x.CreateTable<NotaFiscalItens>(), x => x.CreateTable<NotaFiscalServico>(), x => x.CreateTable<NotaFiscalParcela>(),
            x => x.CreateTable<Imposto>(), x => x.CreateTable<ConfiguracoesPadraoSistema>(),
            x => x.CreateTable<NotaCompra>(), x => x.CreateTable<NotaCompraItens>(), x => x.CreateTable<NotaCompraItensRetido>(), x => x.CreateTable<NotaCompraParcela>(),
            x => x.CreateTable<OutrasNotasEmitidas>(), x => x.CreateTable<OutrasNotasItens>(), x => x.CreateTable<OutrasNotasItensRetidos>(),
            x => x.CreateTable<OutrasNotasChaveReferencia>(), x => x.CreateTable<PagamentoParcelaOutrasNotas>(), x => x.CreateTable<TipoDocumento>()
        };

        public SynApiServer Servidor { get; } = new SynApiServer();

        public string Pasta { get; } = Path.Combine(Path.GetTempPath(), "syn-erp-" + Guid.NewGuid().ToString("N"));

        /// <summary>
        /// The quote mode is set on linq2db's static PostgreSQL defaults before the first context
        /// is opened, so it holds for every context opened afterwards in the test run.
        /// </summary>
        public BancoSynFixture()
        {
            // The program's SQL names tables and columns without quotes (PostgreSQL folds them to lower case).
            PostgreSQLOptions.Default = PostgreSQLOptions.Default with { IdentifierQuoteMode = PostgreSQLIdentifierQuoteMode.None };
            Directory.CreateDirectory(Pasta);

            using (var contexto = new BancoContexto())
            {
                contexto.ExecutarComando($"DROP SCHEMA IF EXISTS {Esquema} CASCADE");
                contexto.ExecutarComando($"CREATE SCHEMA {Esquema}");
                foreach (var criar in Tabelas)
                    criar(contexto);
            }
        }

        /// <summary>Empties the tables and points the Syn client at the stand-in, for a test to start from a known state.</summary>
        public void Preparar()
        {
            // ApiSyn.UrlBase and ApiBase.LocalArquivo are static, so they are set again for each
            // test. The path is appended straight to BaseUrl, which therefore has to end with a
            // slash.
            ApiSyn.UrlBase = Servidor.BaseUrl + "api/v2";
            ApiBase.LocalArquivo = Pasta;

            // Table names come from information_schema for this schema, so every table the
            // constructor made is emptied. RESTART IDENTITY also resets their sequences, so ids
            // generated during a test start over.
            using (var contexto = new BancoContexto())
                foreach (var tabela in contexto.ExecutarComando<string>($"SELECT table_name FROM information_schema.tables WHERE table_schema = '{Esquema}'"))
                    contexto.ExecutarComando($"TRUNCATE {tabela} RESTART IDENTITY");
        }

        /// <summary>The company 1 with its branch 1, whose registration is entity 10.</summary>
        public static void InserirFilial(BancoContexto contexto)
        {
            // The company's CNPJ digits match DadosErp's CnpjCliente, and entity 10 carries the
            // same number both formatted and unformatted.
            contexto.Inserir(new Empresa { Codigo = 1, Descricao = "Empresa", CnpjCpf = "12345678000190", CodigoEntidade = 10 });
            contexto.Inserir(new Filial { Codigo = 1, CodigoEmpresa = 1, Descricao = "Matriz", CodigoEntidade = 10 });
            contexto.Inserir(new Entidade { Codigo = 10, Nome = "Empresa Matriz", NumeroCPFCNPJ = "12.345.678/0001-90", NumeroCPFCNPJSemFormatacao = "12345678000190" });
        }

        /// <summary>
        /// The ERP data a test sends, for the company that InserirFilial creates; a test can pass a
        /// different office CNPJ.
        /// </summary>
        public static DadosErp DadosErp(string cnpjEscritorio = "11222333000144") => new DadosErp
        {
            CnpjCliente = "12345678000190",
            CnpjEscritorio = cnpjEscritorio
        };

        public void Dispose()
        {
            Servidor.Dispose();
            // A folder that cannot be deleted is ignored, so the schema below is still dropped.
            try { Directory.Delete(Pasta, true); } catch (Exception) { }
            using (var contexto = new BancoContexto())
                contexto.ExecutarComando($"DROP SCHEMA IF EXISTS {Esquema} CASCADE");
        }
    }

    /// <summary>
    /// Test classes marked with this collection name share one BancoSynFixture, created before the
    /// first of them runs and disposed after the last.
    /// </summary>
    [CollectionDefinition(Nome)]
    public class BancoSynColecao : ICollectionFixture<BancoSynFixture>
    {
        public const string Nome = "BancoSyn";
    }
}
