/*
 * Checks that the chart-of-accounts service sends the accounts of company 1 to the fixture's fake
 * Syn server. The constructor resets the fixture. The test then inserts the branch and three
 * accounts into a fresh BancoContexto and runs the service with the March 2024 filter. It compares
 * the returned log and the last batch the server received.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Entities.Contabilidade.Enumeradores;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.IntegracaoSyn.Servicos;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Xunit;

namespace MivorioEmpresarialIntegracaoSynS.Tests
{
    /// <summary>
    /// xUnit does not run tests of the same collection in parallel, and these tests rely on that
    /// because they read the last batch on the fixture's server.
    /// </summary>
    [Collection(BancoSynColecao.Nome)]
    public class PlanoContaServicoTests
    {
        private readonly BancoSynFixture _banco;

        public PlanoContaServicoTests(BancoSynFixture banco)
        {
            _banco = banco;
            // xUnit builds a new class instance for every test, so Preparar runs against the
            // fixture before each one.
            banco.Preparar();
        }

        [Fact]
        public void EnviaOPlanoDeContasDaEmpresa()
        {
            using (var contexto = new BancoContexto())
            {
                BancoSynFixture.InserirFilial(contexto);
                contexto.Inserir(new PlanoConta { Codigo = 1, CodigoEmpresa = 1, CodigoConta = 101, DescricaoConta = "Caixa", DescricaoClassificacao = "1.1.01", Tipo = 0 });
                contexto.Inserir(new PlanoConta { Codigo = 2, CodigoEmpresa = 1, CodigoConta = 1, DescricaoConta = "Ativo", DescricaoClassificacao = "1", Tipo = 1, CodigoContaVinculada = 9 });
                // This account belongs to company 2 and reuses account code 101. Its absence from
                // the batch shows the service filters by CodigoEmpresa 1.
                contexto.Inserir(new PlanoConta { Codigo = 3, CodigoEmpresa = 2, CodigoConta = 101, DescricaoConta = "Outra empresa", DescricaoClassificacao = "1.1.01", Tipo = 0 });

                var servico = new PlanoContaServico(contexto, BancoSynFixture.DadosErp(), 1, default(TipoIntegracaoSynPlanoConta), ("Plano de contas", "TBL_CONTABIL_PLANO_CONTAS"));
                var log = servico.Integrar(Filtros(), "Plano de contas");

                Assert.Equal(StatusRequisicao.Sucesso, log.Status);
                // One integration is counted per account of company 1: two accounts, two lines.
                Assert.Equal(2, log.Integracoes);
                // The accounts of the company, analytic (type 0) as 2 and synthetic as 1, with the
                // branch's CNPJ and the office's linked code.
                Assert.Equal(new[]
                {
                    "P;12.345.678/0001-90;1;1;1;Ativo;9",
                    "P;12.345.678/0001-90;2;1.1.01;101;Caixa;"
                }, _banco.Servidor.Recebidos.Last().Linhas);
                Assert.Equal((int)Mivorio.Empresarial.BD.Enumeradores.TipoServico.PlanoConta, _banco.Servidor.Recebidos.Last().GrupoLayout);
            }
        }

        private static FiltrosIntegracao Filtros() => new FiltrosIntegracao
        {
            CodigoEmpresa = 1,
            CodigoFilial = 1,
            DataEmissaoInicial = new DateTime(2024, 3, 1),
            DataEmissaoFinal = new DateTime(2024, 4, 1)
        };
    }
}
