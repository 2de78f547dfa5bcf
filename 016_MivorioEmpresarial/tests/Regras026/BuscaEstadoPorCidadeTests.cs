/*
 * Checks that BuscaEntidadeServico resolves a city code to its state's acronym. One city points at
 * SC, one at RS, one has no state, and one code has no city row.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Cadastros;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.Regras026
{
    [Collection(BancoDadosColecao.Nome)]
    public class BuscaEstadoPorCidadeTests
    {
        public BuscaEstadoPorCidadeTests(BancoDadosFixture banco)
        {
            BancoRegras026.Preparar(banco);
            BancoServicos.CompletarColunas<Mivorio.Empresarial.BD.Tabelas.Estado>();
            BancoServicos.CompletarColunas<Mivorio.Empresarial.BD.Tabelas.Cidade>();
            BancoServicos.Executar(@"
INSERT INTO TBL_ENDERECO_ESTADOS (CD_ESTADO, DS_UF, DS_ESTADO) VALUES (8242, 'SC', 'Santa Catarina'), (8243, 'RS', 'Rio Grande do Sul');
INSERT INTO TBL_ENDERECO_CIDADES (CD_CIDADE, CD_ESTADO) VALUES (8201, 8243), (8202, 8242), (8203, NULL);");
        }

        [Theory]
        [InlineData(8201, "RS")]
        [InlineData(8202, "SC")]
        [InlineData(8203, null)] // a city without state
        [InlineData(8299, null)] // no such city
        public void EstadoDaCidade(int cidade, string uf)
        {
            // The ?. turns a null result into a null acronym, so the last two cases expect the
            // lookup to return null rather than throw.
            using (var contexto = new BancoContexto())
                Assert.Equal(uf, new BuscaEntidadeServico(contexto).BuscarEstadoPorCodigoCidade(cidade)?.Uf);
        }
    }
}
