/*
 * Checks that LookupService resolves entity and model types from assembly-qualified names,
 * projects rows through AutoMapper and applies the grid's filter, sort and paging.
 */
using System.Linq;
using System.Threading.Tasks;
using AutoMapper;
using DevExtreme.AspNet.Data;
using Tecnologia.Application.Models;
using Xunit;

namespace Tecnologia.Application.Services.Tests
{
    public class ClienteModel
    {
        public long Id { get; set; }

        public string Nome { get; set; }
    }

    /// <summary>
    /// Passes MemoriaRepositorio as the lookup repository; its query answers only for Cliente.
    /// </summary>
    public class ClienteLookupService : LookupService
    {
        public ClienteLookupService(IMapper mapper, MemoriaRepositorio<Cliente> repositorio) : base(mapper, repositorio)
        {
        }
    }

    public class LookupServiceTests
    {
        [Fact]
        public async Task CarregaGradeProjetadaFiltradaOrdenadaEPaginada()
        {
            var repositorio = new MemoriaRepositorio<Cliente>();
            foreach (var nome in new[] { "Ana", "Bruno", "Carla", "Davi", "Mariana" })
                repositorio.Add(new Cliente { Nome = nome, Ativo = true });
            // Saving assigns Ids 1 to 5 in list order.
            repositorio.SaveChanges();

            var mapper = new MapperConfiguration(cfg => cfg.CreateMap<Cliente, ClienteModel>()).CreateMapper();
            var servico = new ClienteLookupService(mapper, repositorio);

            // Worked case: "contains a" keeps Ana, Carla, Davi and Mariana (total 4, counted
            // before paging); descending by Nome gives Mariana, Davi, Carla, Ana; skipping 1 and
            // taking 2 leaves Davi (Id 4) and Carla (Id 3).
            var resultado = await servico.LoadDataForGridAsync(typeof(Cliente).AssemblyQualifiedName,
                typeof(ClienteModel).AssemblyQualifiedName,
                new SearchFilter
                {
                    Filter = new object[] { "Nome", "contains", "a" },
                    Sort = new[] { new SortingInfo { Selector = "Nome", Desc = true } },
                    Skip = 1,
                    Take = 2,
                    RequireTotalCount = true
                });

            Assert.Equal(4, resultado.totalCount);
            var linhas = resultado.data.Cast<ClienteModel>().ToList();
            Assert.Equal(new[] { "Davi", "Carla" }, linhas.Select(x => x.Nome));
            Assert.Equal(new long[] { 4, 3 }, linhas.Select(x => x.Id));
        }
    }
}
