/*
 * Checks that the branch lookup service takes a branch's state from the city of the entity
 * registered for that branch. The constructor completes the Filial and Cidade tables and deletes
 * codes 7600–7699 from entities and cities. The class owns one database context, which xUnit
 * disposes after each test through Dispose.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Negocios.Cadastros;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.ServicosEstoqueTributos
{
    [Collection(BancoDadosColecao.Nome)]
    public class BuscaFilialServicoTests : System.IDisposable
    {
        private readonly BancoContexto _contexto = new BancoContexto();

        public BuscaFilialServicoTests(BancoDadosFixture banco)
        {
            BancoServicos.Preparar(banco);
            BancoServicos.CompletarColunas<Filial>();
            BancoServicos.CompletarColunas<Cidade>();
            BancoServicos.Executar("DELETE FROM TBL_ENTIDADES WHERE CD_ENTIDADE BETWEEN 7600 AND 7699; DELETE FROM TBL_ENDERECO_CIDADES WHERE CD_CIDADE BETWEEN 7600 AND 7699;");
        }

        public void Dispose() => _contexto.Dispose();

        [Fact]
        public void EstadoDaFilialVemDaCidadeDoSeuCadastro()
        {
            BancoServicos.Executar(@"
INSERT INTO TBL_ENDERECO_CIDADES (CD_CIDADE, DS_UF) VALUES (7601, 'RS'), (7602, 'SC');
INSERT INTO TBL_ENTIDADES (CD_ENTIDADE, CD_CIDADE) VALUES (7601, 7601), (7602, 7602);
INSERT INTO TBL_EMPRESAS_FILIAIS (CD_EMPRESA, CD_FILIAL, CD_ENTIDADE) VALUES (76, 7601, 7601), (77, 7602, 7602);");

            var servico = new BuscaFilialServico(_contexto);

            Assert.Equal("RS", servico.BuscarEstadoEntidadeFilial(7601, 76).Uf);
            Assert.Equal("SC", servico.BuscarEstadoEntidadeFilial(7602, 77).Uf);
            // Branch 7602 belongs to company 77, so paired with company 76 it matches nothing, and
            // null comes back.
            Assert.Null(servico.BuscarEstadoEntidadeFilial(7602, 76));
        }
    }
}
