/*
 * Runs the fiscal-document service class through branch setup, invoice issue, query and
 * cancellation. It works against a local server that knows one city and checks a key, and reads
 * back the settings and invoice rows the service writes. Each test gets fresh rows and a fresh
 * server, and the constructor redirects the service library's settings to that server through
 * reflection. ConfigurarFilial repeats the settings screen's steps, so the issue tests start with
 * stored keys and a chosen version. Each helper opens its own context or service, so every read
 * goes to the database anew.
 */
using System;
using System.Configuration;
using System.Linq;
using System.Threading.Tasks;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Entities.Configuracoes;
using Mivorio.Empresarial.Entities.Faturamento.Enumeradores;
using Mivorio.Empresarial.Negocios.Integracoes.TalsaRo;
using Mivorio.Empresarial.TalsaRo;
using Mivorio.Empresarial.TalsaRo.Api;
using MivorioEmpresarial.Tests.BancoDados;
using TalsaRoApi;
using Xunit;

namespace MivorioEmpresarial.Tests.Integracoes
{
    /// <summary>
    /// The DocFiscais jobs of the NFS-e settings screen and the invoice screens through TalsaRoServico,
    /// against the stand-in of the service (033's settings point at it) and the test database's rows.
    /// </summary>
    [Collection(BancoDadosColecao.Nome)]
    public class TalsaRoServicoTests : IDisposable
    {
        private const string ChaveApi = "chave-api-docfiscais";
        /// <summary>
        /// A field initializer, so each test instance has its own server holding the key below.
        /// </summary>
        private readonly TalsaRoApiServer _api = new TalsaRoApiServer(ChaveApi);

        public TalsaRoServicoTests(BancoDadosFixture banco)
        {
            // 033's settings (an internal class of that part) take the stand-in's address and key.
            var configuracoes = (ApplicationSettingsBase)typeof(ApiTalsaRo).Assembly
                .GetType("Mivorio.Empresarial.TalsaRo.Properties.Settings", true)
                .GetProperty("Default").GetValue(null);
            // The Settings type is internal, so it is looked up by name in the assembly that holds
            // ApiTalsaRo, and GetType with true throws if the name is not found. The values are
            // set on the shared Default instance.
            configuracoes["ApiUrlProducao"] = _api.BaseUrl;
            configuracoes["ApiKey"] = ChaveApi;

            // Registers the branch's city code with two versions, which the tests read back in
            // this order.
            _api.CadastrarMunicipio(BancoIntegracoes.IbgeFilial, "Florianópolis", 24, false, "ABRASF 2.04", "Nacional 1.00");
            // Prepares the rows with CD_UTILIZA_API set to 5 and no transmission token.
            BancoIntegracoes.Preparar(utilizaApi: 5);
        }

        public void Dispose() => _api.Dispose();

        /// <summary>
        /// A new service for each call, bound to the test company and branch.
        /// </summary>
        private static TalsaRoServico Servico() => new TalsaRoServico(BancoIntegracoes.Empresa, BancoIntegracoes.Filial);

        private static ConfiguracaoNfse Configuracao()
        {
            // Projects only the three columns the tests compare, from the test company's settings
            // row.
            using (var contexto = new BancoContexto())
                return contexto.GetTable<ConfiguracaoNfse>().Where(x => x.CodigoEmpresa == BancoIntegracoes.Empresa)
                    .Select(x => new ConfiguracaoNfse { NumeroCpfCnpj = x.NumeroCpfCnpj, ChaveAcesso = x.ChaveAcesso, Senha = x.Senha })
                    .First();
        }

        private static NotaFiscal Nota()
        {
            // Projects only the NFS-e fields the tests compare, from the test invoice's row.
            using (var contexto = new BancoContexto())
                return contexto.GetTable<NotaFiscal>().Where(x => x.Codigo == BancoIntegracoes.Nota)
                    .Select(x => new NotaFiscal { StatusNfse = x.StatusNfse, NumeroNfse = x.NumeroNfse, ProtocoloNfse = x.ProtocoloNfse, CodigoVerificacaoNfse = x.CodigoVerificacaoNfse, CancelamentoNfse = x.CancelamentoNfse })
                    .First();
        }

        /// <summary>The settings screen's steps: versions of the branch's city, registration, keys kept.</summary>
        private static async Task ConfigurarFilial()
        {
            // Follows the screen's order: take the first version, register the branch, check the
            // city, then store the registration's keys with AtualizarDadosConfiguracaoNfse. The
            // version is written straight into the settings row as "Descricao (Id)".
            var servico = Servico();
            var versao = (await servico.ObterVersoesIdMunicipio()).First();
            var cliente = await servico.CadastrarFilial();
            await servico.ConsultarFilialMunicipioEmissao();
            servico.AtualizarDadosConfiguracaoNfse(cliente, "12.345.678/0001-95");
            BancoIntegracoes.Executar($"UPDATE TBL_NFSE_CONFIGURACOES SET NR_VERSAO_SOFTWARE_NFSE = '{versao.Descricao} ({versao.Id})' WHERE CD_EMPRESA = {BancoIntegracoes.Empresa}");
        }

        [Fact]
        public async Task ConfiguraAFilialEGuardaAsChavesDoServico()
        {
            var servico = Servico();

            var versoes = await servico.ObterVersoesIdMunicipio();
            // The versions come back in the order they were registered with the server.
            Assert.Equal(new[] { "ABRASF 2.04", "Nacional 1.00" }, versoes.Select(v => v.Descricao));

            var cliente = await servico.CadastrarFilial();
            // The registration carries the branch CNPJ without punctuation and the branch name
            // from the rows.
            Assert.Equal(BancoIntegracoes.CnpjFilial, cliente.InscricaoFederal);
            Assert.Equal("Matriz Servicos", cliente.Nome);

            // The formatted CNPJ is passed in, and the row ends up holding only its digits, along
            // with both keys from the registration.
            servico.AtualizarDadosConfiguracaoNfse(cliente, "12.345.678/0001-95");
            var configuracao = Configuracao();
            Assert.Equal(BancoIntegracoes.CnpjFilial, configuracao.NumeroCpfCnpj);
            Assert.Equal(cliente.ChaveConsumidor, configuracao.ChaveAcesso);
            Assert.Equal(cliente.ChaveSecreta, configuracao.Senha);

            // A branch already registered gets its registration back, with the same keys.
            var denovo = await servico.CadastrarFilial();
            Assert.Equal(cliente.ChaveSecreta, denovo.ChaveSecreta);
        }

        [Fact]
        public async Task CidadeDaFilialNaoAtendidaLevantaErro()
        {
            // Moves the branch to a city code the server was never given.
            BancoIntegracoes.Executar($"UPDATE SEL_EMPRESAS_FILIAIS SET CD_RAIS_FILIAL = 4209102 WHERE CD_EMPRESA = {BancoIntegracoes.Empresa}");

            var erro = await Assert.ThrowsAsync<ApiTalsaRoExcecao>(() => Servico().ConsultarFilialMunicipioEmissao());

            Assert.Contains("Município não atendido", erro.Message);
        }

        [Fact]
        public async Task EmiteConsultaECancelaANota()
        {
            await ConfigurarFilial();

            // After the issue, the invoice row holds the authorised status, NFS-e number 1, a
            // protocol and a verification code.
            await Servico().EmitirNotaServico(BancoIntegracoes.Nota, false);
            var emitida = Nota();
            Assert.Equal(StatusNfse.Autorizado, emitida.StatusNfse);
            Assert.Equal("1", emitida.NumeroNfse);
            Assert.False(string.IsNullOrEmpty(emitida.ProtocoloNfse));
            Assert.False(string.IsNullOrEmpty(emitida.CodigoVerificacaoNfse));

            // The query returns true while the invoice is authorised and false once it is
            // cancelled.
            Assert.True(await Servico().ConsultarNotaServico(BancoIntegracoes.Nota));

            // Cancellation takes the invoice code as a string.
            Assert.True(await Servico().CancelarNotaServico(BancoIntegracoes.Nota.ToString()));
            Assert.Equal(StatusNfse.Cancelado, Nota().StatusNfse);
            Assert.True(Nota().CancelamentoNfse);
            Assert.False(await Servico().ConsultarNotaServico(BancoIntegracoes.Nota));
        }

        [Fact]
        public async Task RpsJaEnviadoERecusadoSemAlterarANota()
        {
            await ConfigurarFilial();
            await Servico().EmitirNotaServico(BancoIntegracoes.Nota, false);

            // The invoice's number 57 and series 1 come from the prepared rows; the second issue
            // is refused and the row keeps its authorised status.
            var erro = await Assert.ThrowsAsync<ApiTalsaRoExcecao>(() => Servico().EmitirNotaServico(BancoIntegracoes.Nota, false));

            Assert.Contains("RPS 57 série 1 já enviado", erro.Message);
            Assert.Equal(StatusNfse.Autorizado, Nota().StatusNfse);
        }

        [Fact]
        public async Task ChavesInvalidasNaoObtemToken()
        {
            await ConfigurarFilial();
            // A different password in the settings row makes the token request fail, and the
            // invoice status stays not sent.
            BancoIntegracoes.Executar($"UPDATE TBL_NFSE_CONFIGURACOES SET DS_SENHA = 'outra' WHERE CD_EMPRESA = {BancoIntegracoes.Empresa}");

            var erro = await Assert.ThrowsAsync<ApiTalsaRoExcecao>(() => Servico().EmitirNotaServico(BancoIntegracoes.Nota, false));

            Assert.Contains("Credenciais inválidas", erro.Message);
            Assert.Equal(StatusNfse.NaoEnviado, Nota().StatusNfse);
        }
    }
}
