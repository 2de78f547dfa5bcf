/*
 * Runs each Syn integration service against rows inserted into a fresh BancoContexto. Each test
 * then checks the returned log, the semicolon-separated lines the fake server last received, and
 * the LogsIntegracoesSyn rows the service writes. The constructor resets the shared fixture before
 * every test, and each test inserts the branch through BancoSynFixture.InserirFilial before its
 * own records. Two helpers build one PDV sale and one other note, so several services start from
 * the same data. Some tests run a service twice, to show that logged records are skipped unless
 * ReintegrarLancamentos is set.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Arquivos;
using Mivorio.Empresarial.BD.Tabelas.Contabilidade;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;
using Mivorio.Empresarial.BD.Tabelas.Finaceiro;
using Mivorio.Empresarial.Entities.Financeiro.Enumeradores;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.IntegracaoSyn.Servicos;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using Xunit;

namespace MivorioEmpresarialIntegracaoSynS.Tests
{
    /// <summary>
    /// xUnit does not run tests of the same collection in parallel, and that matters here because
    /// every assertion reads the last batch on the fixture's server.
    /// </summary>
    [Collection(BancoSynColecao.Nome)]
    public class ServicosTests
    {
        private readonly BancoSynFixture _banco;

        public ServicosTests(BancoSynFixture banco)
        {
            _banco = banco;
            // xUnit creates a new instance of this class for each test, so Preparar runs before
            // every test.
            banco.Preparar();
        }

        /// <summary>
        /// The period runs from 1 March to 1 April 2024. The dated rows below sit on either side of
        /// it, so the tests can show which records fall inside.
        /// </summary>
        private static FiltrosIntegracao Filtros() => new FiltrosIntegracao
        {
            CodigoEmpresa = 1,
            CodigoFilial = 1,
            DataEmissaoInicial = new DateTime(2024, 3, 1),
            DataEmissaoFinal = new DateTime(2024, 4, 1)
        };

        /// <summary>
        /// Returns the lines of the most recent batch the fake server received. Call it only after
        /// the integration whose batch is being checked, since an earlier or later send would
        /// replace what it returns.
        /// </summary>
        private string[] Linhas() => _banco.Servidor.Recebidos.Last().Linhas;

        [Fact]
        public void Inventario()
        {
            using (var contexto = new BancoContexto())
            {
                BancoSynFixture.InserirFilial(contexto);
                contexto.Inserir(new ConfiguracaoExportacaoContabil { Codigo = 1, CodigoMotivoInventario = 0 });
                contexto.Inserir(new MaterialUnidade { Codigo = 1, Abreviatura = "UN" });
                contexto.Inserir(new Grupo { Codigo = 1, CodigoGrupoMivorioTributario = 7 });
                contexto.Inserir(new Material { Codigo = 100, Descricao = "Parafuso", CodigoNcm = "73181500", CodigoRefencia = "PAR-1", CodigoUnidade = 1, CodigoGrupo = 1, CodigoTipoItem = "00" });
                contexto.Inserir(new Material { Codigo = 200, Descricao = "Porca", CodigoNcm = "73181600", CodigoRefencia = "POR-1", CodigoUnidade = 1, CodigoGrupo = 1, CodigoTipoItem = "00" });
                contexto.Inserir(new DadosMaterialEstoque { CodigoMaterial = 100, CodigoFilial = 1, NumeroEstoqueDisponivel = 10 });
                contexto.Inserir(new DadosMaterialEstoque { CodigoMaterial = 200, CodigoFilial = 1, NumeroEstoqueDisponivel = 0 });
                contexto.Inserir(new MaterialKardexCusto { Codigo = 1, CodigoMaterial = 100, CodigoFilial = 1, DataMovimento = new DateTime(2024, 2, 1), ValorCustoMedio = 2.00m });
                contexto.Inserir(new MaterialKardexCusto { Codigo = 2, CodigoMaterial = 100, CodigoFilial = 1, DataMovimento = new DateTime(2024, 3, 20), ValorCustoMedio = 2.50m });
                contexto.Inserir(new MaterialKardexCusto { Codigo = 3, CodigoMaterial = 100, CodigoFilial = 1, DataMovimento = new DateTime(2024, 4, 5), ValorCustoMedio = 9.00m });

                // InventarioServico is built without the menu and table pair the other services
                // take.
                var log = new InventarioServico(contexto, BancoSynFixture.DadosErp(), 1).Integrar(Filtros(), "Inventário");

                Assert.Equal(StatusRequisicao.Sucesso, log.Status);
                Assert.Equal(1, log.Integracoes);
                // Only the item with stock, at its last cost before the end of the period (2.50, not
                // 9.00), dated at the start of the period.
                Assert.Equal(new[]
                {
                    "B;12.345.678/0001-90;100;7;Parafuso;7318.15.00;UN;0;0;0;0;;;;;;;;;;;;;",
                    "I;12.345.678/0001-90;1;PAR-1;Parafuso;73181500;01/03/2024;10;2,50;25"
                }, Linhas());
                // GrupoLayout on the received batch must match TipoServico.Inventario. That is how
                // the batch is tied to its layout group.
                Assert.Equal((int)TipoServico.Inventario, _banco.Servidor.Recebidos.Last().GrupoLayout);
            }
        }

        [Fact]
        public void DuplicatasAPagar()
        {
            using (var contexto = new BancoContexto())
            {
                BancoSynFixture.InserirFilial(contexto);
                // Supplier 20's CNPJ is written, punctuation kept, as the third field of the P
                // line.
                contexto.Inserir(new Entidade { Codigo = 20, Nome = "Fornecedor", NumeroCPFCNPJ = "98.765.432/0001-10" });
                // CodigoTabelaContabil 55 of this form of payment becomes the last field of the P
                // line.
                contexto.Inserir(new FormaPagamento { Codigo = 3, CodigoTabelaContabil = 55, TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento.Prazo });
                contexto.Inserir(new TituloPagar { Codigo = 1, CodigoEmpresa = 1, CodigoFilial = 1, CodigoEntidade = 20, CodigoFormaPagamento = 3, NumeroDocumento = "501", DataLancamento = new DateTime(2024, 2, 10) });
                contexto.Inserir(new TituloPagar { Codigo = 2, CodigoEmpresa = 1, CodigoFilial = 1, CodigoEntidade = 20, CodigoFormaPagamento = 3, NumeroDocumento = "502", DataLancamento = new DateTime(2024, 2, 11) });
                // Bill 1 is paid on 10 March, inside the period, with 1.5 interest, which is
                // written as 1,5. Bill 2 is paid on 10 April, after the period, so it is not sent.
                // Both bills were launched in February, yet bill 1 goes, so the period applies to
                // the payment date.
                contexto.Inserir(new TituloPagarBaixa { CodigoLancamento = 1, NumeroParcela = 1, DataPagamento = new DateTime(2024, 3, 10), ValorPagamento = 100m, ValorJuros = 1.5m });
                contexto.Inserir(new TituloPagarBaixa { CodigoLancamento = 2, NumeroParcela = 1, DataPagamento = new DateTime(2024, 4, 10), ValorPagamento = 80m });

                // The tuple carries the menu name and the source table. The table name is what the
                // log row stores in DescricaoOrigemTabela.
                var servico = new DuplicataApagarServico(contexto, BancoSynFixture.DadosErp(), 1, ("Duplicatas a pagar", "TBL_FINANCEIRO_TITULOS_APAGAR"));
                var log = servico.Integrar(Filtros(), "Duplicatas a pagar");

                Assert.Equal(StatusRequisicao.Sucesso, log.Status);
                Assert.Equal(1, log.Integracoes);
                // Only the bill paid in the period.
                Assert.Equal(new[] { "P;12.345.678/0001-90;98.765.432/0001-10;10/02/2024;501;001;10/03/2024;100;0;1,5;0;0,00;55" }, Linhas());

                // The sent bill is logged with the id Syn gave the batch, so the next run leaves it out.
                var registro = contexto.LogsIntegracoesSyn.Single();
                // DadosId is the id of the last batch the fake server received. The service stores
                // it on the log row as IdIntegracaoSyn.
                Assert.Equal(_banco.Servidor.Recebidos.Last().DadosId, registro.IdIntegracaoSyn);
                Assert.Equal(1L, registro.CodigoLancamento);
                // The document number "501" is stored on the log row as the number 501.
                Assert.Equal(501L, registro.NumeroDocumento);
                Assert.Equal("TBL_FINANCEIRO_TITULOS_APAGAR", registro.DescricaoOrigemTabela);
                // The count of received batches is kept so the second run can be shown to send
                // nothing.
                var enviados = _banco.Servidor.Recebidos.Count;

                // Same data and filter, without reintegration: bill 1 is already logged, and no
                // other bill is paid in the period.
                var segunda = new DuplicataApagarServico(contexto, BancoSynFixture.DadosErp(), 1, ("Duplicatas a pagar", "TBL_FINANCEIRO_TITULOS_APAGAR")).Integrar(Filtros(), "Duplicatas a pagar");
                Assert.Equal(StatusRequisicao.Falha, segunda.Status);
                Assert.Equal(0, segunda.Integracoes);
                // The failure message names the menu and the period start, formatted dd/MM/yyyy.
                Assert.Equal("Não existe registros para integrar no menu: Duplicatas a pagar (01/03/2024)", segunda.Mensagem);
                // The count is unchanged, so with nothing to send the service returns Falha
                // without calling the server.
                Assert.Equal(enviados, _banco.Servidor.Recebidos.Count);

                // Asked to integrate again, it sends the bill once more and keeps one log row, with the new id.
                var filtros = Filtros();
                // ReintegrarLancamentos lets already logged records be picked up again.
                filtros.ReintegrarLancamentos = true;
                Assert.Equal(StatusRequisicao.Sucesso, new DuplicataApagarServico(contexto, BancoSynFixture.DadosErp(), 1, ("Duplicatas a pagar", "TBL_FINANCEIRO_TITULOS_APAGAR")).Integrar(filtros, "Duplicatas a pagar").Status);
                // There is still exactly one log row, and it now holds the id of the new batch,
                // not the first one.
                Assert.Equal(_banco.Servidor.Recebidos.Last().DadosId, contexto.LogsIntegracoesSyn.Single().IdIntegracaoSyn);
            }
        }

        [Fact]
        public void DuplicatasAPagarAteONumeroFinal()
        {
            using (var contexto = new BancoContexto())
            {
                BancoSynFixture.InserirFilial(contexto);
                contexto.Inserir(new Entidade { Codigo = 20, Nome = "Fornecedor", NumeroCPFCNPJ = "98.765.432/0001-10" });
                contexto.Inserir(new FormaPagamento { Codigo = 3, CodigoTabelaContabil = 55, TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento.Prazo });
                contexto.Inserir(new TituloPagar { Codigo = 1, CodigoEmpresa = 1, CodigoFilial = 1, CodigoEntidade = 20, CodigoFormaPagamento = 3, NumeroDocumento = "501", DataLancamento = new DateTime(2024, 2, 10) });
                contexto.Inserir(new TituloPagar { Codigo = 2, CodigoEmpresa = 1, CodigoFilial = 1, CodigoEntidade = 20, CodigoFormaPagamento = 3, NumeroDocumento = "502", DataLancamento = new DateTime(2024, 2, 11) });
                contexto.Inserir(new TituloPagarBaixa { CodigoLancamento = 1, NumeroParcela = 1, DataPagamento = new DateTime(2024, 3, 10), ValorPagamento = 100m });
                // Both bills are paid in March, so only the document-number limit can tell them
                // apart.
                contexto.Inserir(new TituloPagarBaixa { CodigoLancamento = 2, NumeroParcela = 1, DataPagamento = new DateTime(2024, 3, 11), ValorPagamento = 80m });
                var filtros = Filtros();
                // With the upper document number at 501, bill 502 is left out even though it was
                // paid in the period. One bill goes and only bill 1 is logged.
                filtros.NumeroDocumentoFinal = 501;

                var log = new DuplicataApagarServico(contexto, BancoSynFixture.DadosErp(), 1, ("Duplicatas a pagar", "TBL_FINANCEIRO_TITULOS_APAGAR")).Integrar(filtros, "Duplicatas a pagar");

                Assert.Equal(1, log.Integracoes);
                // The single log row belongs to bill 1, so the limit applied before anything was
                // logged.
                Assert.Equal(1L, contexto.LogsIntegracoesSyn.Single().CodigoLancamento);
            }
        }

        [Fact]
        public void DuplicatasAReceberComEnvioRecusado()
        {
            using (var contexto = new BancoContexto())
            {
                BancoSynFixture.InserirFilial(contexto);
                // The customer's CPF is written as given, punctuation included, in the third field
                // of the R line.
                contexto.Inserir(new Entidade { Codigo = 30, Nome = "Cliente", NumeroCPFCNPJ = "123.456.789-09" });
                // Form of payment 99 has no row here, and the R line's last field comes out as 0.
                contexto.Inserir(new TituloReceber { Codigo = 7, CodigoEmpresa = 1, CodigoFilial = 1, CodigoEntidade = 30, CodigoFormaPagamento = 99, NumeroDocumento = "900", DataLancamento = new DateTime(2024, 1, 5) });
                // Instalment 2 is written as 002 and the discount 2 has its own field. The 15
                // March payment puts the bill in the period, although it was launched in January.
                contexto.Inserir(new TituloReceberBaixa { CodigoLancamento = 7, NumeroParcela = 2, DataPagamento = new DateTime(2024, 3, 15), ValorPagamento = 50m, ValorDesconto = 2m });

                // Syn refuses a batch without the accounting office: the send fails and nothing is logged.
                var enviados = _banco.Servidor.Recebidos.Count;
                // The ERP data is built with an empty office CNPJ, and the fake server refuses
                // such a batch.
                var recusado = new DuplicataAReceberServio(contexto, BancoSynFixture.DadosErp(cnpjEscritorio: ""), 1, ("Duplicatas a receber", "TBL_FINANCEIRO_TITULOS_ARECEBER"));
                // The refusal comes out of Integrar as ApiRequisicaoExcecao instead of a log with
                // Falha.
                Assert.Throws<Mivorio.IntegracaoSyn.Excecoes.ApiRequisicaoExcecao>(() => recusado.Integrar(Filtros(), "Duplicatas a receber"));
                // No log row is written when the send fails, so the bill is not marked as
                // integrated.
                Assert.Empty(contexto.LogsIntegracoesSyn);
                // The refused batch is not among the received ones, so Linhas() below still reads
                // the batch of the successful run.
                Assert.Equal(enviados, _banco.Servidor.Recebidos.Count);

                // So the next run sends the bill again.

                var log = new DuplicataAReceberServio(contexto, BancoSynFixture.DadosErp(), 1, ("Duplicatas a receber", "TBL_FINANCEIRO_TITULOS_ARECEBER")).Integrar(Filtros(), "Duplicatas a receber");
                Assert.Equal(StatusRequisicao.Sucesso, log.Status);
                Assert.Equal(1, log.Integracoes);
                Assert.Equal(new[] { "R;12.345.678/0001-90;123.456.789-09;05/01/2024;900;002;15/03/2024;50;0;0;2;0,00;0" }, Linhas());
                // After the accepted send, title 7 has its single log row.
                Assert.Equal(7L, contexto.LogsIntegracoesSyn.Single().CodigoLancamento);
            }
        }

        [Fact]
        public void LancamentosContabeis()
        {
            using (var contexto = new BancoContexto())
            {
                BancoSynFixture.InserirFilial(contexto);
                contexto.Inserir(new Entidade { Codigo = 30, Nome = "Cliente", NumeroCPFCNPJ = "123.456.789-09" });
                // Account 101 has no linked code and is written as Q101. Account 301's linked code
                // 31 is written as Q31 instead of 301.
                contexto.Inserir(new PlanoConta { Codigo = 1, CodigoEmpresa = 1, CodigoConta = 101, DescricaoConta = "Caixa", DescricaoClassificacao = "1.1.01" });
                contexto.Inserir(new PlanoConta { Codigo = 2, CodigoEmpresa = 1, CodigoConta = 301, DescricaoConta = "Receita", DescricaoClassificacao = "3.1.01", CodigoContaVinculada = 31 });
                // With Documento, Entidade and SeparadorDados on, the complement is the document,
                // then the entity name, with separators: "900 - Cliente -".
                contexto.Inserir(new HistoricoContabil { Codigo = 5, Descricao = "Recebimento", Documento = true, Entidade = true, SeparadorDados = true });
                // Entry 77 comes from a receivable payment and matches the service's origin list.
                // Entry 78 is from a payable payment and is not sent.
                contexto.Inserir(new LancamentoContabil { Codigo = 1, CodigoLancamento = 77, CodigoEmpresa = 1, CodigoFilial = 1, CodigoHistorico = 5, CodigoEntidade = 30, CodigoContaDebito = 101, CodigoContaCredito = 301, NumeroDocumento = "900", NumeroParcela = 1, DataLancamento = new DateTime(2024, 3, 15), Valor = 50m, Origem = OrigemContabilizacao.BaixaAReceber });
                contexto.Inserir(new LancamentoContabil { Codigo = 2, CodigoLancamento = 78, CodigoEmpresa = 1, CodigoFilial = 1, CodigoHistorico = 5, NumeroDocumento = "901", DataLancamento = new DateTime(2024, 3, 16), Valor = 10m, Origem = OrigemContabilizacao.BaixaAPagar });
                // The cost split is linked to entry 77 through its Codigo and parcel 1. It gives
                // the XX line with cost centre 12 and value 50.
                contexto.Inserir(new CustosDesdobrados { Codigo = 77, NumeroParcela = 1, CodigoOrigem = 7, CodigoCentroCusto = 12, ValorCusto = 50m });

                // The list of origins limits which accounting entries this service sends.
                var servico = new LancamentoContabilServico(contexto, BancoSynFixture.DadosErp(), 1, new List<OrigemContabilizacao> { OrigemContabilizacao.BaixaAReceber });
                var log = servico.Integrar(Filtros(), "Contábil");

                Assert.Equal(StatusRequisicao.Sucesso, log.Status);
                Assert.Equal(1, log.Integracoes);
                // Only the entry of the service's origin: its accounts (the linked code where there is
                // one), its history's complement (document and entity, with separators) and its cost split.
                Assert.Equal(new[]
                {
                    "C;12.345.678/0001-90;15/03/2024;;900;Q101;Caixa;Q31;Receita;50;5;900 - Cliente -",
                    "XX;1;12;50"
                }, Linhas());
                // The batch must carry the accounting-entry layout group.
                Assert.Equal((int)TipoServico.LancamentoContabil, _banco.Servidor.Recebidos.Last().GrupoLayout);
            }
        }

        [Fact]
        public void Conhecimentos()
        {
            using (var contexto = new BancoContexto())
            {
                BancoSynFixture.InserirFilial(contexto);
                // The two cities' RAIS codes close the C line: origin first, then destination.
                contexto.Inserir(new Cidade { Codigo = 1, CodigoRais = 4314902, Uf = "RS" });
                contexto.Inserir(new Cidade { Codigo = 2, CodigoRais = 4205407, Uf = "SC" });
                // The recipient's classification marks it as a contributor, which the CT-e header
                // reports.
                contexto.Inserir(new EntidadeClassificacao { Codigo = 4, Contribuinte = true, NumeroClassificacao = 1 });
                contexto.Inserir(new Entidade { Codigo = 40, Nome = "Destinatário", NumeroCPFCNPJ = "98.765.432/0001-10", CodigoCidade = 2, CodigoClassificacao = 4, CEP = "88000-000" });
                contexto.Inserir(new FormaPagamento { Codigo = 3, TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento.Prazo, NumeroFormaPagamentoNfe = 15 });
                // Series 8 of species CTE carries Sintegra code 57, the model shown in the C line.
                contexto.Inserir(new SerieNota { Codigo = 8, Especie = "CTE", CodigoSintegra = 57 });
                contexto.Inserir(new NaturezaMaterial { Codigo = 6, SituacaoTributaria = "00", CodigoSituacaoTributariaPisSaida = "01", CodigoSituacaoTributariaPisCofinsSaida = 1 });
                contexto.Inserir(new MaterialUnidade { Codigo = 1, Abreviatura = "SV" });
                contexto.Inserir(new Grupo { Codigo = 1, CodigoGrupoMivorioTributario = 3 });
                contexto.Inserir(new Material { Codigo = 900, Descricao = "Frete", CodigoUnidade = 1, CodigoGrupo = 1, CodigoTipoItem = "09", ValorVenda = 1m });
                // ConfiguracaoCte points branch 1 at service material 900, which becomes the B
                // line of the CT-e.
                contexto.Inserir(new ConfiguracaoCte { Codigo = 1, CodigoFilial = 1, CodigoServico = 900 });
                // CT-e 5 is finished and emitted on 5 March, inside the period. Its ICMS is 300 ×
                // 12% = 36.
                contexto.Inserir(new CTETransportesConhecimentoFrete
                {
                    Codigo = 5, CodigoEmpresa = 1, CodigoFilial = 1, DataEmissao = new DateTime(2024, 3, 5), DataCadastro = new DateTime(2024, 3, 5),
                    NumeroDocumento = "321", CodigoSerieNF = 8, CodigoDestinatario = 40, CodigoFormaPagamento = 3, CodigoCidadeOrigem = 1, CodigoCidadeDestino = 2,
                    CodigoCme = 6, DescricaoCfop = "5.353", ValorTotal = 300m, ValorBaseIcms = 300m, AliquotaICMS = 12m, ValorIcms = 36m,
                    NumeroChaveCTE = "43240312345678000190570080000003211000003210", Complemento = "Carga", CodigoStatusCte = EStatusLancamento.Finalizado
                });
                // Its single instalment, due 5 April for 300, becomes the H line.
                contexto.Inserir(new CTEFreteParcelas { CodigoConhecimento = 5, NumeroParcela = 1, DataVencimento = new DateTime(2024, 4, 5), ValorParcela = 300m });

                var log = new CteServico(contexto, BancoSynFixture.DadosErp(), 1, ("CT-e", "TBL_TRANSPORTES_CONHECIMENTO_FRETE")).Integrar(Filtros(), "CT-e");

                Assert.Equal(StatusRequisicao.Sucesso, log.Status);
                Assert.Equal(1, log.Integracoes);
                // The recipient, the transport service item, then the CT-e's segment: document (series
                // 8, model 57, term payment, contributor, cities of origin and destination), ICMS by CFOP,
                // item, PIS/COFINS, bill and instalment.
                var linhas = Linhas();
                // The batch has eight records, one of each type, in the fixed order A to H.
                Assert.Equal(new[] { "A", "B", "C", "D", "E", "F", "G", "H" }, linhas.Select(x => x.Split(';')[0]).ToArray());
                Assert.StartsWith("A;Destinatário;2;98.765.432/0001-10;", linhas[0]);
                // This layout writes both the company CNPJ and the recipient's without
                // punctuation, unlike the financial layouts above.
                Assert.StartsWith("C;12345678000190;98765432000110;321;321;CTE;8;;05/03/2024;05/03/2024;300,00;", linhas[2]);
                Assert.EndsWith(";1;P;1;1;15;;0;;4314902;;4205407;0", linhas[2]);
                // The CFOP 5.353 is written without its dot, with base 300, rate 12 and ICMS 36.
                Assert.Equal("D;5353;1;300;300;12;36;0,00;0,00", linhas[3]);
                Assert.Equal("G;00;321", linhas[6]);
                // Instalment 1 is padded to 001, due 05/04/2024, value 300.
                Assert.Equal("H;00;321;001;05/04/2024;300", linhas[7]);
                Assert.Equal(5L, contexto.LogsIntegracoesSyn.Single().CodigoLancamento);
            }
        }

        /// <summary>A finished sale (coupon 55) of printer 2 with one item, paid in two instalments.</summary>
        private static void InserirVenda(BancoContexto contexto, bool satCfe, bool nfce)
        {
            // The printer's Nfce and SatCfe flags come from the arguments, so one data set serves
            // the NFC-e, CF-e and PDV tests.
            BancoSynFixture.InserirFilial(contexto);
            contexto.Inserir(new Entidade { Codigo = 30, Nome = "Cliente", NumeroCPFCNPJ = "123.456.789-09", CEP = "90000-000" });
            contexto.Inserir(new FormaPagamento { Codigo = 3, TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento.Prazo, NumeroFormaPagamentoNfe = 15 });
            contexto.Inserir(new SerieNota { Codigo = 8, Especie = "NFCE", CodigoSintegra = 65, NumeroSerie = "1" });
            // Printer 2 points to series 8 (NFCE, model 65) and series 9 (CFE, model 59). The
            // tests switch between them only through the printer's flags.
            contexto.Inserir(new SerieNota { Codigo = 9, Especie = "CFE", CodigoSintegra = 59, NumeroSerie = "1" });
            contexto.Inserir(new Mivorio.Empresarial.BD.Tabelas.Pdv.ImpressoraFiscalPdv { Codigo = 2, Descricao = "Caixa 1", Nfce = nfce, SatCfe = satCfe, CodigoSerieNfce = 8, CodigoSerieSatCfe = 9, NumeroSerie = "900012345", NumeroCaixa = 1, Tipo = "SAT" });
            contexto.Inserir(new NaturezaMaterial { Codigo = 6, CodigoSituacaoTributariaPisSaida = "01", CodigoSituacaoTributariaCofinsSaida = 6, CodigoTabelaSpedTipoCreditoPisCofins = "01" });
            contexto.Inserir(new MaterialUnidade { Codigo = 1, Abreviatura = "UN" });
            contexto.Inserir(new Grupo { Codigo = 1, CodigoGrupoMivorioTributario = 7 });
            contexto.Inserir(new Material { Codigo = 100, Descricao = "Parafuso", CodigoNcm = "73181500", CodigoUnidade = 1, CodigoGrupo = 1, CodigoTipoItem = "00" });
            // CodigoPdv 15 is the key that the sale's items, its receivable bill and the log rows
            // refer to.
            contexto.Inserir(new LancamentoPdv
            {
                CodigoPdv = 15, CodigoEmpresa = 1, CodigoFilial = 1, DataEmissao = new DateTime(2024, 3, 8), DataCupomFiscal = new DateTime(2024, 3, 8),
                NumeroDocumento = "55", NumeroCupomFiscal = 55, CodigoImpressora = 2, CodigoCliente = 30, CodigoFormaPagamento = 3, CodigoStatus = 2,
                ValorTotalCupom = 20m, NumeroChaveNfe = "43240312345678000190650010000000551000000550"
            });
            // 2 × 10 = 20. ICMS is 20 × 17% = 3.4 and PIS is 20 × 1.65% = 0.33.
            contexto.Inserir(new LancamentoPdvItens
            {
                Codigo = 1, CodigoPdv = 15, SequenciaItem = 1, CodigoMaterial = 100, CodigoCme = 6, DescricaoMaterial = "Parafuso", DescricaoUnidade = "UN",
                DescricaoCfop = "5.102", DescricaoSituacaoTributaria = "000", NumeroQuantidade = 2, ValorUnitario = 10m, ValorTotal = 20m,
                ValorBaseIcms = 20m, AliquotaIcms = 17m, ValorIcms = 3.4m, ValorBasePis = 20m, AliquotaPis = 1.65m, ValorPis = 0.33m
            });
            // The receivable is linked to the sale by CodigoPdv 15 and carries an instalment of 10
            // due 8 April.
            contexto.Inserir(new TituloReceber { Codigo = 70, CodigoEmpresa = 1, CodigoFilial = 1, CodigoEntidade = 30, CodigoPdv = 15, NumeroDocumento = "55" });
            contexto.Inserir(new TituloReceberParcela { CodigoTituloReceber = 70, NumeroParcela = 1, DataVencimento = new DateTime(2024, 4, 8), Valor = 10m });
        }

        [Fact]
        public void Nfce()
        {
            using (var contexto = new BancoContexto())
            {
                // The Nfce flag makes printer 2 use series 8, model 65.
                InserirVenda(contexto, satCfe: false, nfce: true);

                var log = new NfceServico(contexto, BancoSynFixture.DadosErp(), 1, ("NFC-e", "TBL_PDV")).Integrar(Filtros(), "NFC-e");

                Assert.Equal(StatusRequisicao.Sucesso, log.Status);
                Assert.Equal(1, log.Integracoes);
                // The customer, the item, then the sale's segment: receipt header (NFC-e model 65, term
                // payment, finished), ICMS by CFOP, item, PIS/COFINS, bill and its instalment.
                var linhas = Linhas();
                Assert.Equal(new[] { "A", "B", "C", "D", "E", "F", "G", "H" }, linhas.Select(x => x.Split(';')[0]).ToArray());
                // The customer's CPF keeps its punctuation, and model 65 comes from series 8's
                // Sintegra code.
                Assert.StartsWith("C;12.345.678/0001-90;123.456.789-09;55;55;NFCE;1;;08/03/2024;08/03/2024;20;0,00;0,00;0,00;0,00;65;", linhas[2]);
                Assert.EndsWith(";15;0;0;;;;;0", linhas[2]); // regular, not cancelled (a cancelled sale has CD_STATUS 4)
                // The CFOP 5.102 is written without its dot, with 20 at 17% giving 3,4.
                Assert.Equal("D;5102;1;20;20;17;3,4;0,00;0,00", linhas[3]);
                // The item line writes the quantity with six decimals and the PIS value with five
                // (0,33000).
                Assert.Equal("F;1;100;5102;20;20;2,000000;1;1,65;0,33000;01;6;0;0,00000;01", linhas[5]);
                // The sale's instalment is written as 001, due 08/04/2024, value 10.
                Assert.Equal("H;00;55;001;08/04/2024;10", linhas[7]);
                Assert.Equal(15L, contexto.LogsIntegracoesSyn.Single().CodigoLancamento);
            }
        }

        [Fact]
        public void Cfe()
        {
            using (var contexto = new BancoContexto())
            {
                // The SatCfe flag makes printer 2 use series 9, model 59.
                InserirVenda(contexto, satCfe: true, nfce: false);

                var log = new CfeServico(contexto, BancoSynFixture.DadosErp(), 1, ("CF-e", "TBL_PDV")).Integrar(Filtros(), "CF-e");

                Assert.Equal(StatusRequisicao.Sucesso, log.Status);
                Assert.Equal(1, log.Integracoes);
                // The SAT printer's series gives model 59, and its serial number the SAT code (12).
                var cabecalho = Linhas().Single(x => x.StartsWith("C;"));
                // The header carries model 59, the sale's access key, and the SAT code 12 taken
                // from the printer.
                Assert.StartsWith("C;12.345.678/0001-90;123.456.789-09;55;55;CFE;1;;08/03/2024;08/03/2024;20;0,00;0,00;0,00;0,00;59;43240312345678000190650010000000551000000550;;12;", cabecalho);
                // The batch must carry the CF-e layout group.
                Assert.Equal((int)TipoServico.Cfe, _banco.Servidor.Recebidos.Last().GrupoLayout);
            }
        }

        [Fact]
        public void Pdv()
        {
            using (var contexto = new BancoContexto())
            {
                InserirVenda(contexto, satCfe: false, nfce: true);
                // This Z reading has Codigo 15, printer 2 and date 8 March. Its counter 12,
                // document range 50 to 55, grand total 1000 and net sale 20 fill the D line.
                contexto.Inserir(new PdvReducaoZ { Codigo = 15, CodigoImpressora = 2, DataReducaoZ = new DateTime(2024, 3, 8), NumeroContadorReducaoZ = 12, NumeroDocumentoInicial = 50, NumeroDocumentoFinal = 55, ValorTotalGeral = 1000m, ValorVendaLiquida = 20m });

                var log = new PdvServico(contexto, BancoSynFixture.DadosErp(), 1, ("PDV", "TBL_PDV")).Integrar(Filtros(), "PDV");

                Assert.Equal(StatusRequisicao.Sucesso, log.Status);
                Assert.Equal(1, log.Integracoes);
                // The coupon, its Z reading, ICMS totals, printer, CFOP, item detail and PIS/COFINS.
                var linhas = Linhas();
                // The PDV layout orders its records F, D, E, C, G, H, I.
                Assert.Equal(new[] { "F", "D", "E", "C", "G", "H", "I" }, linhas.Select(x => x.Split(';')[0]).ToArray());
                Assert.Equal("D;12.345.678/0001-90;15;2;08/03/2024;50;55;12;0;0;1000;20;0;0;0;0;0;0;", linhas[1]);
                // The printer line carries the company CNPJ without punctuation, code 2,
                // description, serial number, type SAT and the till number.
                Assert.Equal("C;12345678000190;2;Caixa 1;900012345;SAT;0;1;0", linhas[3]);
                Assert.Equal("I;1;100;5102;20;20;2,000000;1;1,65;0,33000;01;6;0;0,00000;01", linhas[6]);
                Assert.Equal(15L, contexto.LogsIntegracoesSyn.Single().CodigoLancamento);
            }
        }

        /// <summary>A sale with two log rows from earlier runs goes once when it is integrated again.</summary>
        [Theory]
        [InlineData("NFC-e")]
        [InlineData("CF-e")]
        [InlineData("PDV")]
        public void VendaComDoisRegistrosDeLogVaiUmaVez(string servico)
        {
            using (var contexto = new BancoContexto())
            {
                // The printer flags follow the service under test: SatCfe only for CF-e, Nfce for
                // the other two.
                InserirVenda(contexto, satCfe: servico == "CF-e", nfce: servico != "CF-e");
                contexto.Inserir(new LogIntegracaoSyn { CodigoEmpresa = 1, CodigoFilial = 1, CodigoLancamento = 15, DataIntegracao = new DateTime(2024, 3, 9), DescricaoOrigemTabela = "TBL_PDV", IdIntegracaoSyn = 1 });
                // Sale 15 already has two log rows in TBL_PDV, with ids 1 and 2.
                contexto.Inserir(new LogIntegracaoSyn { CodigoEmpresa = 1, CodigoFilial = 1, CodigoLancamento = 15, DataIntegracao = new DateTime(2024, 3, 10), DescricaoOrigemTabela = "TBL_PDV", IdIntegracaoSyn = 2 });
                var filtros = Filtros();
                // Reintegration is needed, or the logged sale would be skipped. The two log rows
                // must not turn it into two sends.
                filtros.ReintegrarLancamentos = true;

                var log = servico == "NFC-e" ? new NfceServico(contexto, BancoSynFixture.DadosErp(), 1, (servico, "TBL_PDV")).Integrar(filtros, servico)
                    : servico == "CF-e" ? new CfeServico(contexto, BancoSynFixture.DadosErp(), 1, (servico, "TBL_PDV")).Integrar(filtros, servico)
                    : new PdvServico(contexto, BancoSynFixture.DadosErp(), 1, (servico, "TBL_PDV")).Integrar(filtros, servico);

                // Only the count is checked: one sale gives one integration.
                Assert.Equal(1, log.Integracoes);
            }
        }

        [Fact]
        public void NotasSaida()
        {
            using (var contexto = new BancoContexto())
            {
                BancoSynFixture.InserirFilial(contexto);
                contexto.Inserir(new Cidade { Codigo = 1, CodigoRais = 4314902, Uf = "RS" });
                contexto.Inserir(new Entidade { Codigo = 30, Nome = "Cliente", NumeroCPFCNPJ = "98.765.432/0001-10", CodigoCidade = 1, CEP = "90000-000" });
                contexto.Inserir(new FormaPagamento { Codigo = 3, TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento.Vista, NumeroFormaPagamentoNfe = 1 });
                contexto.Inserir(new SerieNota { Codigo = 8, Especie = "NFE", CodigoSintegra = 55, NumeroSerie = "1" });
                // Nature 6 is integrated into accounting, with extension 01 for term and 02 for
                // cash. Its PIS/COFINS and ICMS situations fill the item lines.
                contexto.Inserir(new NaturezaMaterial { Codigo = 6, IntegrarContabilidade = true, DescricaoExtensaoContabil = "01", DescricaoExtensaoContabilVista = "02", SituacaoTributaria = "00", CodigoSituacaoTributariaPisSaida = "01", CodigoSituacaoTributariaCofinsSaida = 1, CodigoTabelaSpedTipoDebitoPisCofins = "01" });
                // Nature 7 is not integrated into accounting, so item 2, which uses it, is left
                // out.
                contexto.Inserir(new NaturezaMaterial { Codigo = 7, IntegrarContabilidade = false });
                contexto.Inserir(new MaterialUnidade { Codigo = 1, Abreviatura = "UN" });
                contexto.Inserir(new Grupo { Codigo = 1, CodigoGrupoMivorioTributario = 7 });
                contexto.Inserir(new Material { Codigo = 100, Descricao = "Parafuso", CodigoNcm = "73181500", CodigoUnidade = 1, CodigoGrupo = 1, CodigoTipoItem = "00" });
                contexto.Inserir(new NotaFiscal
                {
                    Codigo = 11, CodigoEmpresa = 1, CodigoFilial = 1, CodigoEntidade = 30, CodigoFormaPagamento = 3, CodigoSerie = 8, NumeroDocumento = "1001",
                    DataEmissao = new DateTime(2024, 3, 12), DataCadastro = new DateTime(2024, 3, 12), Status = EStatusLancamento.Normal, Valor = 100m, ValorFrete = 10m
                });
                // Invoice 1002 is cancelled, so it is not sent.
                contexto.Inserir(new NotaFiscal { Codigo = 12, CodigoEmpresa = 1, CodigoFilial = 1, CodigoEntidade = 30, NumeroDocumento = "1002", DataEmissao = new DateTime(2024, 3, 13), Status = EStatusLancamento.Cancelado });
                // Item 1 is 10 × 10 = 100. With the invoice's 10 of freight on it the base is 110,
                // and ICMS is 110 × 17% = 18.7.
                contexto.Inserir(new NotaFiscalItens
                {
                    Codigo = 1, CodigoLancamento = 11, CodigoItem = 1, CodigoMaterial = 100, CodigoCme = 6, DescricaoCfop = "5.102", CodigoSituacaoTributaria = "000",
                    Quantidade = 10, ValorUnitario = 10m, ValorTotal = 100m, ValorBaseIcms = 110m, AliquotaIcms = 17m, ValorIcms = 18.7m, ValorBasePisCofins = 110m, AlicotaPis = 1.65m, ValorPis = 1.82m
                });
                contexto.Inserir(new NotaFiscalItens { Codigo = 2, CodigoLancamento = 11, CodigoItem = 2, CodigoMaterial = 100, CodigoCme = 7, DescricaoCfop = "5.949", CodigoSituacaoTributaria = "041", ValorTotal = 5m });
                // The single instalment, 110 due 12 April, gives the H line.
                contexto.Inserir(new NotaFiscalParcela { CodigoLancamento = 11, NumeroParcela = 1, DataVencimento = new DateTime(2024, 4, 12), ValorParcela = 110m });

                // Here the tuple's first value is "C". The menu name "Vendas" is passed to
                // Integrar instead.
                var log = new NotaSaidaServico(contexto, BancoSynFixture.DadosErp(), 1, ("C", "TBL_NOTAS_FATURAMENTO")).Integrar(Filtros(), "Vendas");

                Assert.Equal(StatusRequisicao.Sucesso, log.Status);
                Assert.Equal(1, log.Integracoes);
                // The cancelled invoice is left out, and of the other only the item whose nature is
                // integrated into accounting counts: with the freight spread on it (contabil 110), the
                // CFOP with the nature's extension (cash payment for PIS/COFINS and ICMS ST lines).
                var linhas = Linhas();
                Assert.Equal(new[] { "A", "B", "C", "D", "E", "F", "G", "H", "J" }, linhas.Select(x => x.Split(';')[0]).ToArray());
                Assert.StartsWith("C;12345678000190;;1001;1001;NFE;8;;12/03/2024;12/03/2024;110,00;", linhas[2]);
                // The ICMS line adds extension 01 to CFOP 5.102, giving 510201.
                Assert.Equal("D;510201;1;110;110;17;18,7;0;0", linhas[3]);
                // Payment is cash, so the item line uses extension 02 (510202), with total 100 and
                // accounting value 110.
                Assert.Equal("F;1;100;510202;100;110;10,000000;0;1,65;1,82000;01;0;0;0,00000;01", linhas[5]);
                Assert.Equal("H;00;1001;001;12/04/2024;110", linhas[7]);
                // The J line uses the same cash CFOP 510202 and has zero values.
                Assert.Equal("J;1;100;0;510202;0;0;0", linhas[8]);

                // With the tax reform schemas on and a company regime above 1, the items' IBS/CBS lines go too.
                contexto.Inserir(new ConfiguracoesPadraoSistema { Codigo = 1, UtilizaSchemasReformaTributaria = true });
                // Atualizar rewrites company 1 with tax regime 3, above the limit of 1 the schemas
                // need.
                contexto.Atualizar(new Empresa { Codigo = 1, Descricao = "Empresa", CnpjCpf = "12345678000190", CodigoEntidade = 10, RegimeTributacao = 3 });
                var filtros = Filtros();
                // Invoice 11 is already logged from the first run, so it only goes again with
                // reintegration.
                filtros.ReintegrarLancamentos = true;
                new NotaSaidaServico(contexto, BancoSynFixture.DadosErp(), 1, ("C", "TBL_NOTAS_FATURAMENTO")).Integrar(filtros, "Vendas");
                // Substring(0, 8) keeps the record type, item number and material: "I;1;100;".
                // Exactly one IBS/CBS line must appear, for item 1.
                Assert.Equal(new[] { "I;1;100;" }, Linhas().Where(x => x.StartsWith("I;")).Select(x => x.Substring(0, 8)).ToArray());
                // The repeated send still leaves invoice 11 with a single log row.
                Assert.Equal(11L, contexto.LogsIntegracoesSyn.Single().CodigoLancamento);
            }
        }

        [Fact]
        public void NotasEntrada()
        {
            using (var contexto = new BancoContexto())
            {
                BancoSynFixture.InserirFilial(contexto);
                contexto.Inserir(new Cidade { Codigo = 2, CodigoRais = 4205407, Uf = "SC" });
                contexto.Inserir(new Entidade { Codigo = 20, Nome = "Fornecedor", NumeroCPFCNPJ = "98.765.432/0001-10", CodigoCidade = 2, CEP = "88000-000" });
                contexto.Inserir(new FormaPagamento { Codigo = 3, TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento.Prazo, NumeroFormaPagamentoNfe = 15 });
                // The form of payment is term, so CFOP 1.102 takes extension 01 and becomes
                // 110201.
                contexto.Inserir(new NaturezaMaterial { Codigo = 6, IntegrarContabilidade = true, DescricaoExtensaoContabil = "01", DescricaoExtensaoContabilVista = "02", SituacaoTributaria = "00", CodigoTabelaSpedTipoCreditoPisCofins = "01" });
                contexto.Inserir(new MaterialUnidade { Codigo = 1, Abreviatura = "UN" });
                contexto.Inserir(new Grupo { Codigo = 1, CodigoGrupoMivorioTributario = 7 });
                contexto.Inserir(new Material { Codigo = 100, Descricao = "Parafuso", CodigoNcm = "73181500", CodigoUnidade = 1, CodigoGrupo = 1, CodigoTipoItem = "00" });
                contexto.Inserir(new NotaCompra
                {
                    Codigo = 21, CodigoEmpresa = 1, CodigoFilial = 1, CodigoEntidade = 20, CodigoFormaPagamento = 3, NumeroDocumento = "7001", Especie = "NFE", Serie = "1",
                    DataEmissao = new DateTime(2024, 3, 4), Status = EStatusLancamento.Normal
                });
                contexto.Inserir(new NotaCompraItens
                {
                    CodigoId = 1, Codigo = 1, CodigoEntrada = 21, CodigoMaterial = 100, CodigoCme = 6, DescricaoCfop = "1.102", CodigoSituacaoTributaria = "000",
                    Quantidade = 5, ValorUnitario = 8m, ValorTotal = 40m, ValorBaseIcms = 40m, AliquotaIcms = 12m, ValorIcms = 4.8m
                });
                contexto.Inserir(new NotaCompraParcela { CodigoEntrada = 21, NumeroParcela = 1, DataVencimento = new DateTime(2024, 4, 4), ValorParcela = 40m });

                var log = new NotaEntradaServico(contexto, BancoSynFixture.DadosErp(), 1, ("C", "TBL_COMPRAS_NOTAFISCAL_ENTRADA")).Integrar(Filtros(), "Compras");

                Assert.Equal(StatusRequisicao.Sucesso, log.Status);
                Assert.Equal(1, log.Integracoes);
                // The supplier, the item, then the invoice's segment: document, ICMS by CFOP with the
                // nature's term extension, item, PIS/COFINS, bill, instalment and ICMS ST.
                var linhas = Linhas();
                Assert.Equal(new[] { "A", "B", "C", "D", "E", "F", "G", "H", "J" }, linhas.Select(x => x.Split(';')[0]).ToArray());
                // The entry layout writes the company and supplier CNPJs with punctuation, the
                // number once, species, series and three dates.
                Assert.StartsWith("C;12.345.678/0001-90;98.765.432/0001-10;7001;NFE;1;;04/03/2024;04/03/2024;04/03/2024;40,00;", linhas[2]);
                // The base is 40 at 12%, giving 4,8.
                Assert.Equal("D;110201;1;40,00;40;12;4,8;0,00;0,00", linhas[3]);
                Assert.Equal("G;00;7001", linhas[6]);
                Assert.Equal("H;00;7001;001;04/04/2024;40", linhas[7]);
                // The log row stores the purchase note's Codigo, 21.
                Assert.Equal(21L, contexto.LogsIntegracoesSyn.Single().CodigoLancamento);
            }
        }

        /// <summary>An other note (number 3001) of document type 4, with one item integrated into accounting.</summary>
        private static void InserirOutraNota(BancoContexto contexto, int operacao)
        {
            // The operacao argument becomes document type 4's CodigoOperacao. The entry and exit
            // services select notes by it.
            BancoSynFixture.InserirFilial(contexto);
            contexto.Inserir(new Cidade { Codigo = 2, CodigoRais = 4205407, Uf = "SC" });
            contexto.Inserir(new Entidade { Codigo = 20, Nome = "Parceiro", NumeroCPFCNPJ = "98.765.432/0001-10", CodigoCidade = 2, CEP = "88000-000" });
            contexto.Inserir(new FormaPagamento { Codigo = 3, TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento.Vista, NumeroFormaPagamentoNfe = 1 });
            contexto.Inserir(new TipoDocumento { Codigo = 4, CodigoOperacao = operacao });
            // The nature has both a credit and a debit PIS/COFINS table, so the same note serves
            // the entry and exit layouts.
            contexto.Inserir(new NaturezaMaterial { Codigo = 6, IntegrarContabilidade = true, DescricaoExtensaoContabil = "01", DescricaoExtensaoContabilVista = "02", SituacaoTributaria = "00", CodigoTabelaSpedTipoCreditoPisCofins = "01", CodigoTabelaSpedTipoDebitoPisCofins = "01", CodigoTransacao = ETransacaoNatureza.Saida });
            contexto.Inserir(new MaterialUnidade { Codigo = 1, Abreviatura = "UN" });
            contexto.Inserir(new Grupo { Codigo = 1, CodigoGrupoMivorioTributario = 7 });
            contexto.Inserir(new Material { Codigo = 100, Descricao = "Parafuso", CodigoNcm = "73181500", CodigoUnidade = 1, CodigoGrupo = 1, CodigoTipoItem = "00" });
            // Note 31 is paid in cash and has no instalment rows. Neither layout below shows G or
            // H lines.
            contexto.Inserir(new OutrasNotasEmitidas
            {
                Codigo = 31, CodigoEmpresa = 1, CodigoFilial = 1, CodigoEntidade = 20, CodigoFormaPagamento = 3, CodigoTipoDocumento = 4, NumeroDocumento = "3001",
                Especie = "NFE", DataEmissao = new DateTime(2024, 3, 6), DataCadastro = new DateTime(2024, 3, 6), Status = EStatusLancamento.Normal, Valor = 60m
            });
            // 6 × 10 = 60, and ICMS is 60 × 17% = 10.2.
            contexto.Inserir(new OutrasNotasItens
            {
                Codigo = 1, CodigoNota = 31, CodigoItem = 1, CodigoProduto = 100, CodigoCme = 6, DescricaoCfop = "5.949", CodigoSituacaoTributaria = "000",
                Quantidade = 6, ValorUnitario = 10m, ValorTotal = 60m, ValorBaseIcms = 60m, AliquotaIcms = 17m, ValorIcms = 10.2m
            });
        }

        [Fact]
        public void OutrasNotasSaida()
        {
            using (var contexto = new BancoContexto())
            {
                InserirOutraNota(contexto, 2);
                // Both other-note tests insert a configuration row with default values before the
                // service runs.
                contexto.Inserir(new ConfiguracaoExportacaoContabil { Codigo = 1 });

                var log = new OutrasNotasSaidaServico(contexto, BancoSynFixture.DadosErp(), 1, ("Outras saídas", "TBL_NOTAS_EMITIDAS")).Integrar(Filtros(), "Outras saídas");

                Assert.Equal(StatusRequisicao.Sucesso, log.Status);
                Assert.Equal(1, log.Integracoes);
                // Document types of operation 2 are issued notes: exit document layout, cash CFOP extension.
                var linhas = Linhas();
                Assert.Equal(new[] { "A", "B", "C", "D", "E", "F", "J" }, linhas.Select(x => x.Split(';')[0]).ToArray());
                Assert.StartsWith("C;12345678000190;;3001;3001;NFE;0;;06/03/2024;06/03/2024;60,00;", linhas[2]);
                // CFOP 5.949 with the cash extension 02 gives 594902.
                Assert.Equal("D;594902;1;60;60;17;10,2;0;0", linhas[3]);
                Assert.Equal(31L, contexto.LogsIntegracoesSyn.Single().CodigoLancamento);
                // The log row records the source table given in the tuple.
                Assert.Equal("TBL_NOTAS_EMITIDAS", contexto.LogsIntegracoesSyn.Single().DescricaoOrigemTabela);
            }
        }

        [Fact]
        public void OutrasNotasEntrada()
        {
            using (var contexto = new BancoContexto())
            {
                InserirOutraNota(contexto, 1);
                contexto.Inserir(new ConfiguracaoExportacaoContabil { Codigo = 1 });

                var log = new OutrasNotasEntradaServico(contexto, BancoSynFixture.DadosErp(), 1, ("Outras entradas", "TBL_NOTAS_EMITIDAS")).Integrar(Filtros(), "Outras entradas");

                Assert.Equal(StatusRequisicao.Sucesso, log.Status);
                Assert.Equal(1, log.Integracoes);
                // Document types of operation 1 are received notes: entry document layout.
                var linhas = Linhas();
                Assert.Equal(new[] { "A", "B", "C", "D", "E", "F", "J" }, linhas.Select(x => x.Split(';')[0]).ToArray());
                // The entry layout writes the number once, then species, series and three dates.
                Assert.StartsWith("C;12345678000190;;3001;NFE;0;;06/03/2024;06/03/2024;06/03/2024;60,00;", linhas[2]);
                // The batch uses the same layout group as purchase notes.
                Assert.Equal((int)TipoServico.NotasEntrada, _banco.Servidor.Recebidos.Last().GrupoLayout);

                // Integrated once, the note is left out of the next run.
                Assert.Equal(StatusRequisicao.Falha, new OutrasNotasEntradaServico(contexto, BancoSynFixture.DadosErp(), 1, ("Outras entradas", "TBL_NOTAS_EMITIDAS")).Integrar(Filtros(), "Outras entradas").Status);
            }
        }
    }
}
