/*
 * Exercises CrudService through ClienteService, a subclass whose hook overrides only append labels
 * to Eventos, over a MemoriaRepositorio that applies changes and hands out Ids only on save. Each
 * test checks the stored data and which hooks ran in what order, including that a before-insert
 * hook sees Id 0 while the after-insert hook sees the saved Id, and how refused inserts and
 * failing removals surface.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Tecnologia.Domain.Entities;
using Xunit;

namespace Tecnologia.Application.Services.Tests
{
    public class Cliente : Entity
    {
        public string Nome { get; set; }

        public bool Ativo { get; set; }
    }

    public class ClienteService : CrudService<Cliente>
    {
        public List<string> Eventos { get; } = new List<string>();

        public ClienteService(MemoriaRepositorio<Cliente> repositorio) : base(repositorio)
        {
        }

        /// <summary>
        /// Runs before the row is saved: the trim is what stored "Ana" in the first test, and the
        /// Id recorded here is still 0.
        /// </summary>
        public override Task BeforeInsertBehaviorAsync(Cliente entity)
        {
            entity.Nome = entity.Nome.Trim();
            Eventos.Add("antes-inserir:" + entity.Id);
            return Task.CompletedTask;
        }

        public override Task AfterInsertBehaviorAsync(Cliente entity)
        {
            Eventos.Add("depois-inserir:" + entity.Id);
            return Task.CompletedTask;
        }

        /// <summary>
        /// Batch insert hook; the refused-insert test checks it never runs when the repository
        /// returns false.
        /// </summary>
        public override void AfterInsertBehavior(IEnumerable<Cliente> entities) => Eventos.Add("depois-inserir-lista");

        public override void BeforeUpdateBehavior(Cliente entity) => Eventos.Add("antes-alterar:" + entity.Id);

        public override void AfterUpdateBehavior(Cliente entity) => Eventos.Add("depois-alterar:" + entity.Id);

        public override Task BeforeDeleteBehaviorAsync(long id)
        {
            Eventos.Add("antes-excluir:" + id);
            return Task.CompletedTask;
        }

        public override Task AfterDeleteBehaviorAsync(long id)
        {
            Eventos.Add("depois-excluir:" + id);
            return Task.CompletedTask;
        }
    }

    public class CrudServiceTests
    {
        /// <summary>
        /// xUnit builds a new class instance per test, so each test starts with an empty store and
        /// Ids from 1.
        /// </summary>
        private readonly MemoriaRepositorio<Cliente> _repositorio = new MemoriaRepositorio<Cliente>();
        private readonly ClienteService _servico;

        public CrudServiceTests()
        {
            _servico = new ClienteService(_repositorio);
        }

        [Fact]
        public async Task InsereAlteraEExcluiPassandoPelosGanchos()
        {
            var cliente = await _servico.InsertAsync(new Cliente { Nome = "  Ana  ", Ativo = true });
            Assert.Equal(1, cliente.Id);
            Assert.Equal("Ana", _servico.Get(1).Nome);

            // Id 1 makes Save take the update path, hence the update hooks in the expected list.
            await _servico.Save(new Cliente { Id = 1, Nome = "Ana Souza", Ativo = true });
            Assert.Equal("Ana Souza", _servico.GetAll().Single().Nome);

            await _servico.DeleteAndSaveAsync(1);
            Assert.Empty(_servico.Listar());

            // Each before hook precedes its after hook, and only the first entry precedes the save
            // that assigns Id 1.
            Assert.Equal(new[]
            {
                "antes-inserir:0", "depois-inserir:1",
                "antes-alterar:1", "depois-alterar:1",
                "antes-excluir:1", "depois-excluir:1"
            }, _servico.Eventos);
        }

        [Fact]
        public async Task SaveSemIdInsere()
        {
            var cliente = await _servico.Save(new Cliente { Nome = "Bruno" });

            Assert.Equal(1, cliente.Id);
            Assert.Single(_repositorio.Itens);
        }

        [Fact]
        public async Task AtivarInativarAlternaEGrava()
        {
            await _servico.InsertAsync(new Cliente { Nome = "Carla", Ativo = true });

            // Toggles Ativo and saves through the update path, so the after-update hook fires.
            await _servico.AtivarInativar(1);
            Assert.False(_repositorio.Get(1).Ativo);
            Assert.Contains("depois-alterar:1", _servico.Eventos);

            await _servico.AtivarInativar(1);
            Assert.True(_repositorio.Get(1).Ativo);
        }

        [Fact]
        public void InsercaoEmListaRecusadaNaoChamaGanchoPosterior()
        {
            // Makes the repository's batch Insert return false without queueing anything.
            _repositorio.ResultadoInsert = false;

            var resultado = _servico.Insert(new[] { new Cliente { Nome = "Davi" } });

            Assert.False(resultado);
            Assert.Empty(_repositorio.Itens);
            Assert.DoesNotContain("depois-inserir-lista", _servico.Eventos);
        }

        [Fact]
        public async Task FalhaAoExcluirViraMensagemGenerica()
        {
            await _servico.InsertAsync(new Cliente { Nome = "Eva" });
            _repositorio.FalharRemocao = true;

            // ThrowsAsync demands the exact Exception type, so the repository's
            // InvalidOperationException must arrive wrapped with a generic message.
            var erro = await Assert.ThrowsAsync<Exception>(() => _servico.DeleteAndSaveAsync(1));

            Assert.StartsWith("Ocorreu um erro ao remover o registro", erro.Message);
            // The repository throws before anything is queued, so the row survives.
            Assert.Single(_repositorio.Itens);
        }
    }
}
