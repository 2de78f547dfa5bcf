/*
 * Tests the NFS-e requests of the fiscal integrator against a local fake PlugNotas server.
 * ServidorNfse starts that server once for the class with a fixed key and points the static
 * RestService.UrlBase at it. Each test builds its requests through IntegradorDocFiscal for the
 * homologation environment. Successful answers carry raw JSON text or PDF bytes in Dados, which
 * the tests deserialize. Failures map the HTTP status to StatusRetornoEnum and put a typed error
 * object in Dados. Notes persist on the shared server, so each test uses its own integration id.
 */
using IntegradorTerceiroDocFiscal.ApiServices;
using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.DTos.Nfse;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno;
using IntegradorTerceiroDocFiscal.Entidades.Enums;
using IntegradorTerceiroDocFiscal.Entidades.Interfaces;
using IntegradorTerceiroDocFiscal.Enums;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using PlugNotasApi;
using System;
using System.Text;
using Xunit;

namespace IntegradorTerceiroDocFiscal.Tests
{
    /// <summary>
    /// Class fixture: one server for the whole test class, created before the first test and
    /// disposed after the last.
    /// </summary>
    public sealed class ServidorNfse : IDisposable
    {
        public const string Chave = "chave-de-teste";
        public PlugNotasApiServer Servidor { get; } = new PlugNotasApiServer(Chave);

        public ServidorNfse()
        {
            // Static address, set once for every request the class makes.
            RestService.UrlBase = Servidor.BaseUrl;
        }

        public void Dispose() => Servidor.Dispose();
    }

    public class NfseRequisicoesTests : IClassFixture<ServidorNfse>
    {
        const string Prestador = "08187168000160";

        /// <summary>
        /// Builds a fresh request object per call; a different key is passed only to provoke the
        /// unauthorized case.
        /// </summary>
        static IMetodosNfse Requisicoes(string chave = ServidorNfse.Chave) =>
            new IntegradorDocFiscal().CriarTecnoSpeedNfseRequisicoes(AmbienteEnum.Homologacao, chave);

        /// <summary>
        /// The parameter only makes xUnit create the fixture, which sets the address.
        /// </summary>
        public NfseRequisicoesTests(ServidorNfse servidor) { }

        /// <summary>
        /// A single-service note worth 150.25 for a fixed taker; a null prestador leaves CpfCnpj
        /// empty, which the server rejects with 400.
        /// </summary>
        static NfseDTo Nota(string idIntegracao, string prestador = Prestador) => new NfseDTo
        {
            IdIntegracao = idIntegracao,
            Prestador = new PrestadorNfseDTo { CpfCnpj = prestador },
            Tomador = new TomadorDTo { CpfCnpj = "99999999000191", RazaoSocial = "Cliente Teste Ltda" },
            Servico = new[] { new ServicoDTo { Codigo = "14.01", Discriminacao = "Manutencao", Valor = new ValorDTo { Servico = 150.25m } } }
        };

        /// <summary>
        /// Emits one note and returns the server's id from the first document of the answer,
        /// failing the test with the returned message if emission fails.
        /// </summary>
        static string EmitirNota(string idIntegracao)
        {
            var retorno = Requisicoes().Emitir(new[] { Nota(idIntegracao) });
            Assert.True(retorno.Sucesso, retorno.Mensagem);
            return JsonConvert.DeserializeObject<RetornoNfseDTo>((string)retorno.Dados).Documentos[0].Id;
        }

        [Fact]
        public void Emitir_devolve_o_id_de_cada_nota_do_lote()
        {
            // For a batch of two, the answer lists one document per note in input order, each with
            // an id, plus one protocol for the batch.
            var retorno = Requisicoes().Emitir(new[] { Nota("EMI-1"), Nota("EMI-2") });

            Assert.True(retorno.Sucesso);
            Assert.Equal(StatusRetornoEnum.Ok, retorno.StatusRetorno);
            var emitidas = JsonConvert.DeserializeObject<RetornoNfseDTo>((string)retorno.Dados);
            Assert.Equal(new[] { "EMI-1", "EMI-2" }, Array.ConvertAll(emitidas.Documentos, d => d.IdIntegracao));
            Assert.All(emitidas.Documentos, d => Assert.False(string.IsNullOrEmpty(d.Id)));
            Assert.False(string.IsNullOrEmpty(emitidas.Protocol));
        }

        [Fact]
        public void Consultar_devolve_a_nota_emitida()
        {
            string id = EmitirNota("CON-1");

            var retorno = Requisicoes().Consultar(id);

            Assert.True(retorno.Sucesso);
            // The query answer is an array whose first entry is the note, with status CONCLUIDO
            // and its number repeated inside RetornoNfse.
            var nota = JsonConvert.DeserializeObject<RetornoConsultaNfseDTo[]>((string)retorno.Dados)[0];
            Assert.Equal("CON-1", nota.IdIntegracao);
            Assert.Equal("CONCLUIDO", nota.Status);
            Assert.Equal(150.25m, nota.Servico[0].Valor.Servico);
            Assert.Equal(nota.NumeroNfse, nota.RetornoNfse.NumeroNfse);
        }

        [Fact]
        public void BaixarPdf_devolve_os_bytes_do_pdf()
        {
            string id = EmitirNota("PDF-1");

            var retorno = Requisicoes().BaixarPdf(id);

            Assert.True(retorno.Sucesso);
            // Here Dados is a byte array rather than text; read as ASCII it starts with the PDF
            // signature and contains the service value.
            var pdf = Encoding.ASCII.GetString(Assert.IsType<byte[]>(retorno.Dados));
            Assert.StartsWith("%PDF", pdf);
            Assert.Contains("150.25", pdf);
        }

        [Fact]
        public void SolicitarCancelamentoNota_cancela_e_o_protocolo_informa_a_situacao()
        {
            string id = EmitirNota("CAN-1");
            var requisicoes = Requisicoes();

            var retorno = requisicoes.SolicitarCancelamentoNota(id, new CancelamentoDTo { Codigo = "1", Motivo = "Erro na emissao" });

            Assert.True(retorno.Sucesso);
            // The cancellation answer carries a protocol; querying that protocol reports
            // CANCELADO, and so does querying the note itself.
            string protocolo = JsonConvert.DeserializeObject<RetornoCancelamentoNfse>((string)retorno.Dados).Dados.Protocolo;
            var situacao = JsonConvert.DeserializeObject<RetornoCancelamentoNfse>((string)requisicoes.ConsultarSolicitacaoCancelamentoNota(protocolo).Dados);
            Assert.Equal("CANCELADO", situacao.Dados.Status);
            var nota = JsonConvert.DeserializeObject<RetornoConsultaNfseDTo[]>((string)requisicoes.Consultar(id).Dados)[0];
            Assert.Equal("CANCELADO", nota.Status);
        }

        [Fact]
        public void Servico_cadastrado_e_consultado_pelo_id()
        {
            var servicos = new IntegradorDocFiscal().CriarTecnoSpeedServicoRequisicoes(AmbienteEnum.Homologacao, ServidorNfse.Chave);
            var cadastro = servicos.Emitir(new Entidades.DTos.Servico.ServicoDTo { Codigo = "14.01", Discriminacao = "Manutencao" });
            // The registration answer nests the id under data.id, while the query answer has
            // Codigo at its top level.
            string id = (string)JObject.Parse((string)cadastro.Dados).SelectToken("data.id");

            var retorno = servicos.Consultar(id);

            Assert.True(retorno.Sucesso, retorno.Mensagem);
            Assert.Equal("14.01", (string)JObject.Parse((string)retorno.Dados)["Codigo"]);
        }

        [Fact]
        public void Status_400_vira_BadRequest_com_a_mensagem_e_os_campos()
        {
            var retorno = Requisicoes().Emitir(new[] { Nota("ERR-400", prestador: null) });

            Assert.False(retorno.Sucesso);
            Assert.Equal(StatusRetornoEnum.BadRequest, retorno.StatusRetorno);
            Assert.Equal("Falha na validação do JSON de NFSe.", retorno.Mensagem);
            // A 400 puts a DadosBadRequestRetornoDTo in Dados, whose Campos name the field that
            // failed validation.
            Assert.Contains("prestador.cpfCnpj", JsonConvert.SerializeObject(Assert.IsType<DadosBadRequestRetornoDTo>(retorno.Dados).Campos));
        }

        [Fact]
        public void Status_401_vira_SemAutorizacao_sem_dados()
        {
            // A key the server does not know gives SemAutorizacao with its message and null Dados.
            var retorno = Requisicoes("outra-chave").Consultar("qualquer");

            Assert.False(retorno.Sucesso);
            Assert.Equal(StatusRetornoEnum.SemAutorizacao, retorno.StatusRetorno);
            Assert.Equal("Token de acesso inválido.", retorno.Mensagem);
            Assert.Null(retorno.Dados);
        }

        [Fact]
        public void Status_404_vira_NaoEncontrado()
        {
            // An id the server never issued gives NaoEncontrado with the server's message.
            var retorno = Requisicoes().BaixarPdf("inexistente");

            Assert.False(retorno.Sucesso);
            Assert.Equal(StatusRetornoEnum.NaoEncontrado, retorno.StatusRetorno);
            Assert.Equal("Nenhuma NFSe encontrada para o id informado.", retorno.Mensagem);
        }

        [Fact]
        public void Status_409_vira_Conflito_com_a_nota_ja_emitida()
        {
            string id = EmitirNota("ERR-409");

            // Emitting the same integration id twice conflicts, and the RetornoConflitoDTo points
            // to the note already issued.
            var retorno = Requisicoes().Emitir(new[] { Nota("ERR-409") });

            Assert.False(retorno.Sucesso);
            Assert.Equal(StatusRetornoEnum.Conflito, retorno.StatusRetorno);
            Assert.Equal(id, Assert.IsType<RetornoConflitoDTo>(retorno.Dados).Error.Data.Current.Id);
        }
    }
}
