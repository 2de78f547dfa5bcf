/*
 * Checks two lookup services against rows seeded in the shared test database: finding the entity
 * behind the branch of a current account by its NR_CONVENIO, finding an entity by name, and
 * listing the receivable instalments of a billing note. The constructor inserts entities,
 * branches, accounts, titles and instalments under codes 7301-7303. Each test opens its own
 * BancoContexto for the service it builds.
 */
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Cadastros;
using Mivorio.Empresarial.Repositorio.Financeiro;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.ServicosLotesPedidos
{
    [Collection(BancoDadosColecao.Nome)]
    public class BuscasTests
    {
        public BuscasTests(BancoDadosFixture banco)
        {
            // xUnit builds a new instance for each test, so this preparation and the inserts below
            // run before every test method.
            BancoServicosLotesPedidos.Preparar(banco);
            BancoServicos.Executar(@"
INSERT INTO TBL_ENTIDADES (CD_ENTIDADE, DS_NOME, NR_CPFCNPJSEM_FORMATACAO) VALUES (7301, 'Matriz', '11222333000181'), (7302, 'Filial Sul', '11222333000262'),
    (7303, 'JOSÉ DA SILVA', NULL);
INSERT INTO TBL_EMPRESAS_FILIAIS (CD_FILIAL, CD_EMPRESA, CD_ENTIDADE) VALUES (7301, 73, 7301), (7302, 73, 7302);
INSERT INTO TBL_FINANCEIRO_CONTA_CORRENTE (CD_CONTA_CORRENTE, CD_FILIAL, NR_CONVENIO) VALUES (7301, 7301, '123456'), (7302, 7302, '654321');
INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER (CD_LANCAMENTO, CD_NOTA_FATURAMENTO) VALUES (7301, 7350), (7302, 7351), (7303, 7350);
INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO, NR_PARCELA, DT_VENCIMENTO, VL_VALOR) VALUES
    (7301, 2, '2026-03-10', 50), (7301, 1, '2026-02-10', 50), (7302, 1, '2026-01-10', 80), (7303, 1, '2026-02-20', 10);");
        }

        [Fact]
        public void EntidadeDaFilialDoConvenioEPorNome()
        {
            using (var contexto = new BancoContexto())
            {
                var servico = new BuscaEntidadeServico(contexto);

                // Account 7302 has NR_CONVENIO '654321' and branch 7302, whose entity 7302 has
                // CNPJ 11222333000262; the argument's trailing space must still match.
                Assert.Equal("11222333000262", servico.BuscarEntidadeFilialContaCorrente("654321 ")?.NumeroCPFCNPJSemFormatacao);
                // An NR_CONVENIO that no account holds gives null.
                Assert.Null(servico.BuscarEntidadeFilialContaCorrente("999"));
                // The name is stored as 'JOSÉ DA SILVA'; the lowercase, unaccented argument with a
                // leading space must still find entity 7303.
                Assert.Equal(7303, servico.BuscarEntidadePorNome(" jose da silva")?.Codigo);
            }
        }

        [Fact]
        public void ParcelasDosTitulosDaNotaPorVencimento()
        {
            using (var contexto = new BancoContexto())
            {
                // Note 7350 owns titles 7301 and 7303; title 7302 belongs to note 7351 and is left
                // out.
                var parcelas = new BuscaFinanceiroServico(contexto).BuscarParcelasNotaFaturamento(7350);

                // The expected order follows DT_VENCIMENTO across both titles: 7301/1 falls due
                // first, then 7303/1, then 7301/2, though 7301/2 was inserted before 7301/1.
                Assert.Equal(new[] { (7301, 1, 50m), (7303, 1, 10m), (7301, 2, 50m) },
                    parcelas.Select(x => (x.CodigoTituloReceber, x.NumeroParcela, x.Valor)));
            }
        }
    }
}
