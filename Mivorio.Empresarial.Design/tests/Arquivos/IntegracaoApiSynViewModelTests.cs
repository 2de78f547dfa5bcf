/*
 * Runs IntegracaoApiSynViewModel end to end. Each test gets a new schema whose tables are created
 * from the data layer's mapping classes, an in-process SynApiServer that records every batch it
 * receives, and a temporary folder set as ApiBase.LocalArquivo. ApiSyn.UrlBase and
 * ApiBase.LocalArquivo are static, so the constructor sets them before any view model runs, and
 * every test running in the process shares them. The seed holds one company, one branch linked to
 * an accounting-office entity, and two paid bills on either side of the end of the screen's month.
 */
using System;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Arquivos;
using Mivorio.Empresarial.BD.Tabelas.Finaceiro;
using Mivorio.Empresarial.Design.ViewModels.Arquivos;
using Mivorio.IntegracaoSyn.Api;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using SynApi;
using Xunit;

namespace Mivorio.Empresarial.Design.Tests.Arquivos
{
    /// <summary>
    /// The Syn screen runs the ticked services of part 032 over the rows of the test database (in a schema
    /// of these tests, its tables made from the data layer's mapping) against the Syn stand-in
    /// (stubs/SynApi) on 127.0.0.1.
    /// </summary>
    public sealed class IntegracaoApiSynViewModelTests : IDisposable
    {
        /// <summary>
        /// This schema belongs to this class only and is dropped and rebuilt for each test.
        /// </summary>
        private const string Esquema = "mivorio_design_syn";
        /// <summary>
        /// A new server per test instance; its BaseUrl gives the API root, and its Recebidos list
        /// is what the assertions inspect.
        /// </summary>
        private readonly SynApiServer _servidor = new SynApiServer();
        /// <summary>
        /// A GUID makes the folder name unique per instance, so runs never share a folder.
        /// </summary>
        private readonly string _pasta = Path.Combine(Path.GetTempPath(), "syn-design-" + Guid.NewGuid().ToString("N"));

        public IntegracaoApiSynViewModelTests()
        {
            ApiSyn.UrlBase = _servidor.BaseUrl + "api/v2";
            ApiBase.LocalArquivo = _pasta;
            Directory.CreateDirectory(_pasta);

            BancoTestes.RecriarEsquema(Esquema);
            using (var contexto = NovoContexto())
            {
                // Only the tables the screen reads and writes are created, and they come from
                // their mapping classes rather than from a SQL script.
                contexto.CreateTable<Empresa>();
                contexto.CreateTable<Filial>();
                contexto.CreateTable<Entidade>();
                contexto.CreateTable<LogIntegracaoSyn>();
                contexto.CreateTable<FormaPagamento>();
                contexto.CreateTable<TituloPagar>();
                contexto.CreateTable<TituloPagarBaixa>();
                contexto.CreateTable<TituloReceber>();
                contexto.CreateTable<TituloReceberBaixa>();
                // The accounting office set on the branch's registration (026 frm_Filial).
                contexto.ExecutarComando("ALTER TABLE TBL_EMPRESAS_FILIAIS ADD COLUMN CD_ESCRITORIO_CONTABIL INTEGER");

                // The company's CNPJ is stored without formatting, and the server reports that
                // form back as CnpjCliente.
                contexto.Inserir(new Empresa { Codigo = 1, Descricao = "Empresa", CnpjCpf = "12345678000190", CodigoEntidade = 10 });
                contexto.Inserir(new Filial { Codigo = 1, CodigoEmpresa = 1, Descricao = "Matriz", CodigoEntidade = 10 });
                // There is no WHERE, so the single branch row gets office 50, the entity inserted
                // below whose unformatted CNPJ becomes CnpjsContabilidade.
                contexto.ExecutarComando("UPDATE TBL_EMPRESAS_FILIAIS SET CD_ESCRITORIO_CONTABIL = 50");
                // The branch's entity 10 holds both the formatted CNPJ, which appears in the
                // exported line, and the unformatted one.
                contexto.Inserir(new Entidade { Codigo = 10, Nome = "Empresa Matriz", NumeroCPFCNPJ = "12.345.678/0001-90", NumeroCPFCNPJSemFormatacao = "12345678000190" });
                contexto.Inserir(new Entidade { Codigo = 50, Nome = "Escritório", NumeroCPFCNPJ = "11.222.333/0001-44", NumeroCPFCNPJSemFormatacao = "11222333000144" });
                // The supplier has only a formatted CNPJ, and the exported line uses it in that
                // form.
                contexto.Inserir(new Entidade { Codigo = 20, Nome = "Fornecedor", NumeroCPFCNPJ = "98.765.432/0001-10" });
                // CodigoTabelaContabil 55 becomes the last field of the exported line.
                contexto.Inserir(new FormaPagamento { Codigo = 3, CodigoTabelaContabil = 55, TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento.Prazo });
                contexto.Inserir(new TituloPagar { Codigo = 1, CodigoEmpresa = 1, CodigoFilial = 1, CodigoEntidade = 20, CodigoFormaPagamento = 3, NumeroDocumento = "501", DataLancamento = new DateTime(2024, 2, 10) });
                contexto.Inserir(new TituloPagar { Codigo = 2, CodigoEmpresa = 1, CodigoFilial = 1, CodigoEntidade = 20, CodigoFormaPagamento = 3, NumeroDocumento = "502", DataLancamento = new DateTime(2024, 2, 11) });
                // Bill 1 is paid on the screen's date and bill 2 on the following day, so only
                // bill 1 falls inside the period.
                contexto.Inserir(new TituloPagarBaixa { CodigoLancamento = 1, NumeroParcela = 1, DataPagamento = new DateTime(2024, 3, 31), ValorPagamento = 100m });
                contexto.Inserir(new TituloPagarBaixa { CodigoLancamento = 2, NumeroParcela = 1, DataPagamento = new DateTime(2024, 4, 1), ValorPagamento = 80m });
            }
        }

        public void Dispose()
        {
            _servidor.Dispose();
            // A failed folder delete is ignored so that the schema below is still dropped.
            try { Directory.Delete(_pasta, true); } catch (Exception) { }
            BancoTestes.ApagarEsquema(Esquema);
        }

        /// <summary>
        /// This is a factory and not a shared context: the view model receives the method and opens
        /// contexts as it needs them, and each test block opens its own to inspect or change rows.
        /// </summary>
        private static BancoContexto NovoContexto() => new BancoContexto(BancoTestes.Opcoes(Esquema));

        /// <summary>The screen as 026 opens it on 31 March 2024, its data read from the test schema.</summary>
        private static IntegracaoApiSynViewModel NovaTela(params string[] documentos)
        {
            // The arguments are company 1, branch 1 and the screen's date; the last argument is
            // the method group, so contexts are created on demand.
            var vm = new IntegracaoApiSynViewModel(1, 1, new DateTime(2024, 3, 31), NovoContexto);
            foreach (var documento in vm.Documentos)
                documento.Selecionado = documentos.Contains(documento.Descricao);
            return vm;
        }

        [Fact]
        public async Task IntegraOsDocumentosMarcadosDoPeriodoParaOEscritorioDaFilial()
        {
            var vm = NovaTela("Duplicatas a pagar");

            await vm.Integrar();

            // The month up to the screen's date, that day included: the bill paid on 31 March, not the one of 1 April.
            var log = Assert.Single(vm.Logs);
            Assert.Equal(StatusRequisicao.Sucesso, log.Status);
            // Integracoes is 1, matching the single line sent.
            Assert.Equal(1, log.Integracoes);
            // The message pairs the document with the first day of the period, not with the
            // screen's date.
            Assert.Equal("Duplicatas a pagar (01/03/2024)", log.Mensagem);
            var recebido = Assert.Single(_servidor.Recebidos);
            Assert.Equal("12345678000190", recebido.CnpjCliente);
            Assert.Equal(new[] { "11222333000144" }, recebido.CnpjsContabilidade);
            // Field by field: kind P, the branch's formatted CNPJ, the supplier's, the launch
            // date, document 501, parcel 001, the payment date, value 100, the zero fields, and
            // accounting code 55.
            Assert.Equal(new[] { "P;12.345.678/0001-90;98.765.432/0001-10;10/02/2024;501;001;31/03/2024;100;0;0;0;0,00;55" }, recebido.Linhas);

            // Sent once, the bill is left out of the next run, unless the screen asks to send it again.
            await vm.Integrar();
            // The second run finds nothing new, so its only log is a failure and the server still
            // holds one batch.
            Assert.Equal(StatusRequisicao.Falha, Assert.Single(vm.Logs).Status);
            Assert.Single(_servidor.Recebidos);

            // With ReintegrarLancamentos set, the bill already sent is picked again and a second
            // batch arrives.
            vm.ReintegrarLancamentos = true;
            await vm.Integrar();
            Assert.Equal(StatusRequisicao.Sucesso, Assert.Single(vm.Logs).Status);
            Assert.Equal(2, _servidor.Recebidos.Count);
        }

        [Fact]
        public async Task ServicoRecusadoFicaNoLogEOsOutrosSeguem()
        {
            // A branch with no accounting office: Syn refuses the batch.
            var vm = NovaTela("Duplicatas a pagar", "Duplicatas a receber");
            // The office is cleared after the screen is built and the batch still fails, so the
            // office is read during Integrar and not at construction.
            using (var contexto = NovoContexto())
                contexto.ExecutarComando("UPDATE TBL_EMPRESAS_FILIAIS SET CD_ESCRITORIO_CONTABIL = NULL");

            await vm.Integrar();

            // There is one log per ticked service, so the refusal of the first service does not
            // stop the second.
            Assert.Equal(2, vm.Logs.Count);
            Assert.Equal(StatusRequisicao.Falha, vm.Logs[0].Status);
            Assert.StartsWith("Duplicatas a pagar: ", vm.Logs[0].Mensagem);
            Assert.Equal(StatusRequisicao.Falha, vm.Logs[1].Status);
            // Receivables has no rows, so it fails with this message and nothing is sent to the
            // server.
            Assert.Equal("Não existe registros para integrar no menu: Duplicatas a receber (01/03/2024)", vm.Logs[1].Mensagem);
            Assert.Empty(_servidor.Recebidos);
            // A refused batch writes no LogIntegracaoSyn row, so nothing is recorded as sent.
            using (var contexto = NovoContexto())
                Assert.Empty(contexto.LogsIntegracoesSyn);
        }
    }
}
