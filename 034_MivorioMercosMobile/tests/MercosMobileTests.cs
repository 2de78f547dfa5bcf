/*
 * Runs MercosMobile sync jobs against the service's test server, with the program's tables in the
 * shared test database: products, categories, stock, orders, customer import and export, and
 * receivables. The collection fixture builds the schema once. Each test's constructor empties
 * every table and seeds company 1, branch 1, city 1, entity 100, an order configuration and unit
 * 1. Tests seed program rows through BancoContexto or raw SQL, create service-side records with
 * Postar, and run jobs through Integracao. They then compare the server's records with the link
 * tables and the error log. A record the service refuses during ExecutarIntegracao ends up as an
 * EmpresaEcommerceLogErro row instead of an exception, so most tests assert that this log is
 * empty.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Net;
using System.Text;
using LinqToDB;
using MercosApi;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;
using Mivorio.Empresarial.BD.Tabelas.Faturamento;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.Cadastro;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos;
using Mivorio.Empresarial.BD.Tabelas.Finaceiro.Cadastros;
using Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;
using Mivorio.Empresarial.Entities.Contabilidade;
using Mivorio.MercosMobile.Api;
using Mivorio.MercosMobile.Enumeradores;
using MivorioMercosMobile.Tests.BancoDados;
using Newtonsoft.Json.Linq;
using Xunit;

namespace MivorioMercosMobile.Tests
{
    /// <summary>
    /// The sync jobs run through MercosMobile.ExecutarIntegracao against the Mercos stand-in
    /// (stubs/MercosApi), with the ERP side on the test database.
    /// </summary>
    [Collection(BancoDadosColecao.Nome)]
    public class MercosMobileTests
    {
        /// <summary>
        /// The integration and Postar both send this pair of tokens, and each test server is built
        /// with the same pair, so its requests are accepted.
        /// </summary>
        private const string TokenAplicacao = "app-token";
        private const string TokenEmpresa = "empresa-token";
        /// <summary>
        /// These ids are shared by the seed rows and by Integracao, so each job runs for the
        /// company, branch and user that were seeded.
        /// </summary>
        private const int Empresa = 1;
        private const int Filial = 1;
        private const int Usuario = 1;

        /// <summary>
        /// xUnit creates the class for each test, so Limpar runs before every test. Its RESTART
        /// IDENTITY makes generated ids start over each time.
        /// </summary>
        public MercosMobileTests(BancoDadosFixture banco)
        {
            // The program runs with the Brazilian culture (dates as dd/MM/yyyy).
            CultureInfo.CurrentCulture = CultureInfo.GetCultureInfo("pt-BR");
            banco.Limpar();
            using (var contexto = new BancoContexto())
            {
                // These are the rows the jobs depend on. The city Joinville/SC is what customer
                // records naming that city resolve to. ConfiguracaoPedido supplies the freight
                // code 9 that downloaded orders get. Unit 1 gives products UN and UNIDADE.
                contexto.Inserir(new Empresa { Codigo = Empresa, Descricao = "Empresa" });
                contexto.Inserir(new Cidade { Codigo = 1, Nome = "Joinville", Uf = "SC" });
                contexto.Inserir(new Entidade { Codigo = 100, Nome = "Filial", CodigoCidade = 1, Ativo = true });
                contexto.Inserir(new Filial { Codigo = Filial, CodigoEmpresa = Empresa, Descricao = "Matriz", CodigoEntidade = 100 });
                contexto.Inserir(new ConfiguracaoPedido { Codigo = 1, CodigoEmpresa = Empresa, CodigoFilial = Filial, CodigoFrete = 9 });
                contexto.Inserir(new MaterialUnidade { Codigo = 1, Abreviatura = "UN", Descricao = "UNIDADE" });
            }
        }

        /// <summary>
        /// ApiBase.UrlHomologacao is static, so each call repoints the clients at this test's
        /// server before building a new MercosMobile. Both date arguments are today, and every run
        /// in a test gets a fresh instance.
        /// </summary>
        private static Mivorio.MercosMobile.MercosMobile Integracao(BancoContexto contexto, MercosApiServer servidor)
        {
            ApiBase.UrlHomologacao = servidor.UrlApi;
            return new Mivorio.MercosMobile.MercosMobile(Empresa, Filial, DateTime.Today, DateTime.Today, Usuario, TokenAplicacao, TokenEmpresa, contexto);
        }

        /// <summary>
        /// Creates an active product flagged for web orders, with unit 1 and a fixed NCM.
        /// DataAtualizacao defaults to now; a caller passes an earlier time when a later edit must
        /// fall after the first sending.
        /// </summary>
        private static void InserirProduto(BancoContexto contexto, int codigo, string descricao, decimal valor, DateTime? atualizacao = null)
        {
            contexto.Inserir(new Material
            {
                Codigo = codigo, Descricao = descricao, ValorVenda = valor, CodigoUnidade = 1, CodigoNcm = "22021000",
                Ativo = true, IntegracaoPedidoWeb = true, DataAtualizacao = atualizacao ?? DateTime.Now
            });
        }

        /// <summary>
        /// The whole log is read with no filter, since every table is emptied before each test.
        /// </summary>
        private static List<EmpresaEcommerceLogErro> Erros(BancoContexto contexto) => contexto.GetTable<EmpresaEcommerceLogErro>().ToList();

        [Fact]
        public void ProdutosEnviadosComCategoriaEAlteracoesReenviadas()
        {
            using (var servidor = new MercosApiServer(TokenAplicacao, TokenEmpresa))
            using (var contexto = new BancoContexto())
            {
                contexto.Inserir(new Categoria { CodigoCategoria = 5, DescricaoCategoria = "Bebidas", Ativo = true, IntegrarEcommerce = true, DataAtualizacao = DateTime.Now });
                // Dated five minutes back, so the edit below, dated five minutes ahead, falls
                // after this first sending.
                InserirProduto(contexto, 1, "Refrigerante", 7.5m, DateTime.Now.AddMinutes(-5));
                contexto.Inserir(new MaterialCategoria { CodigoMaterial = 1, CodigoCategoria = 5 });

                // The product job also sends category 5, which is flagged IntegrarEcommerce. The
                // category goes before the product, since the product carries the category's new
                // service id in categoria_id.
                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.Produto);

                Assert.Empty(Erros(contexto));
                var categoria = Assert.Single(servidor.Registros("categorias"));
                Assert.Equal("Bebidas", categoria.Value<string>("nome"));
                var produto = Assert.Single(servidor.Registros("produtos"));
                Assert.Equal("Refrigerante", produto.Value<string>("nome"));
                Assert.Equal("1", produto.Value<string>("codigo"));
                Assert.Equal(7.5m, produto.Value<decimal>("preco_tabela"));
                Assert.Equal("UNIDADE", produto.Value<string>("unidade"));
                Assert.Equal(categoria.Value<long>("id"), produto.Value<long>("categoria_id"));

                // Each sending leaves a link row holding the service id: MaterialIntegracaoApi for
                // the product, together with its category, and CategoriaMaterialIntegracoesApi for
                // the category.
                var ligacao = contexto.GetTable<MaterialIntegracaoApi>().Single();
                Assert.Equal(produto.Value<long>("id"), ligacao.CodigoMaterialApi);
                Assert.Equal(5, ligacao.CodigoCategoria);
                Assert.Equal(categoria.Value<int>("id"), contexto.GetTable<CategoriaMaterialIntegracoesApi>().Single().CodigoCategoriaApi);

                // A product changed after its sending is sent again under the same id.
                contexto.GetTable<Material>().Where(x => x.Codigo == 1).Set(x => x.Descricao, "Refrigerante 2L").Set(x => x.DataAtualizacao, DateTime.Now.AddMinutes(5)).Update();
                // On the second run the existing record is updated. The server still holds one
                // product, and the link table still has one row.
                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.Produto);

                Assert.Empty(Erros(contexto));
                Assert.Equal("Refrigerante 2L", Assert.Single(servidor.Registros("produtos")).Value<string>("nome"));
                Assert.Single(contexto.GetTable<MaterialIntegracaoApi>());
            }
        }

        [Fact]
        public void SubcategoriaEnviadaComACategoriaPai()
        {
            using (var servidor = new MercosApiServer(TokenAplicacao, TokenEmpresa))
            using (var contexto = new BancoContexto())
            {
                contexto.Inserir(new Categoria { CodigoCategoria = 5, DescricaoCategoria = "Bebidas", Ativo = true, IntegrarEcommerce = true, DataAtualizacao = DateTime.Now });
                // CodigoCategoriaPai 5 makes this a child category, which must reach the service
                // carrying the parent's service id in categoria_pai_id.
                contexto.Inserir(new Categoria { CodigoCategoria = 6, DescricaoCategoria = "Refrigerantes", CodigoCategoriaPai = 5, Ativo = true, IntegrarEcommerce = true, DataAtualizacao = DateTime.Now });

                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.Produto);

                Assert.Empty(Erros(contexto));
                var categorias = servidor.Registros("categorias");
                var pai = categorias.Single(x => x.Value<string>("nome") == "Bebidas");
                var filha = categorias.Single(x => x.Value<string>("nome") == "Refrigerantes");
                Assert.Equal(pai.Value<long>("id"), filha.Value<long?>("categoria_pai_id"));
            }
        }

        [Fact]
        public void ProdutoRecusadoPeloServicoFicaNoLogDeErros()
        {
            using (var servidor = new MercosApiServer(TokenAplicacao, TokenEmpresa))
            using (var contexto = new BancoContexto())
            {
                InserirProduto(contexto, 1, "Refrigerante", 7.5m);
                // A name of blanks only, which the test server rejects as a required field.
                // Product 1 in the same run is still sent.
                InserirProduto(contexto, 2, "   ", 3m);

                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.Produto);

                Assert.Equal("Refrigerante", Assert.Single(servidor.Registros("produtos")).Value<string>("nome"));
                // The rejection is logged against the program's product code 2 under the Produto
                // service, with the service's field message in Retorno. Only product 1 gets a link
                // row.
                var erro = Assert.Single(Erros(contexto));
                Assert.Equal(TipoServicoIntegracao.Produto, erro.TipoServico);
                Assert.Equal(2, erro.CodigoRegistro);
                Assert.Equal(Empresa, erro.CodigoEmpresa);
                Assert.Contains("Campo: nome", erro.Retorno);
                Assert.Contains("Este campo é obrigatório.", erro.Retorno);
                Assert.Equal(1, contexto.GetTable<MaterialIntegracaoApi>().Single().CodigoMaterial);
            }
        }

        [Fact]
        public void EstoqueEnviadoEmLotesDescontandoPedidosPendentes()
        {
            using (var servidor = new MercosApiServer(TokenAplicacao, TokenEmpresa))
            using (var contexto = new BancoContexto())
            {
                // Eleven products, each with stock ten times its code (product 3 has 30), written
                // straight to TBL_MATERIAIS_ESTOQUE.
                for (var codigo = 1; codigo <= 11; codigo++)
                {
                    InserirProduto(contexto, codigo, $"Produto {codigo}", 1m);
                    contexto.ExecutarComando($"INSERT INTO TBL_MATERIAIS_ESTOQUE (CD_MATERIAL, CD_EMPRESA, CD_FILIAL, NR_ESTOQUE) VALUES ({codigo}, {Empresa}, {Filial}, {codigo * 10})");
                }
                // The product job runs first so that every product has a link row holding its
                // service id for the stock job.
                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.Produto);

                // A product the service does not know: its batch is sent again without it.
                InserirProduto(contexto, 99, "Fora do serviço", 1m);
                // Service id 9999 was never created on the server, so product 99 is the one record
                // the stock job gets an error for.
                contexto.Inserir(new MaterialIntegracaoApi { CodigoEmpresa = Empresa, CodigoFilial = Filial, CodigoMaterial = 99, CodigoMaterialApi = 9999, Ativo = true, DataIntegracao = DateTime.Now });
                // The pending order quantities are taken off when the branch says so.
                contexto.GetTable<ConfiguracaoPedido>().Set(x => x.ValidaEstoqueQuantidadePedidoAnterior, true).Update();
                contexto.Inserir(new StatusGlobal { Codigo = 1, DescricaoStatus = "PENDENTE" });
                // InserirERetornarId returns the generated order code that the item needs. Status
                // 1 is the PENDENTE row just inserted.
                var pendente = contexto.InserirERetornarId(new Pedido { CodigoEmpresa = Empresa, CodigoFilial = Filial, CodigoStatus = 1, DataCadastro = DateTime.Now, DataAtualizacao = DateTime.Now });
                // Four units of product 3 are pending. With ValidaEstoqueQuantidadePedidoAnterior
                // on, product 3 should go out as 30 − 4 = 26.
                contexto.Inserir(new PedidoItem { CodigoPedido = pendente, CodigoItem = 1, CodigoMaterial = 3, ValorQuantidade = 4, DataCadastro = DateTime.Now, DataAtualizacao = DateTime.Now });

                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.Estoque);

                // Maps each service id back to the program code, to work out the stock each server
                // record should hold. Product 99 never reached the server, so it holds exactly the
                // eleven real products.
                var ids = contexto.GetTable<MaterialIntegracaoApi>().ToDictionary(x => x.CodigoMaterialApi.Value, x => x.CodigoMaterial);
                var produtos = servidor.Registros("produtos");
                Assert.Equal(11, produtos.Count);
                foreach (var produto in produtos)
                {
                    var codigo = ids[produto.Value<long>("id")];
                    // Expected stock is ten times the code, less the 4 pending units for product 3
                    // only. Product 3 gives 26 and product 7 gives 70.
                    Assert.Equal(codigo * 10 - (codigo == 3 ? 4 : 0), produto.Value<decimal>("saldo_estoque"));
                }

                var erro = Assert.Single(Erros(contexto));
                Assert.Equal(TipoServicoIntegracao.EstoqueIntegracao, erro.TipoServico);
                // The error is logged against the service id 9999, not the program code 99, and
                // its text names that id.
                Assert.Equal(9999, erro.CodigoRegistro);
                Assert.Contains("produto 9999", erro.Retorno);
            }
        }

        [Fact]
        public void RequisicaoLimitadaERepetidaAposORetryAfter()
        {
            // The server allows two requests per one-second window. Sending three categories needs
            // more than that, so the server answers 429 and the job has to wait.
            using (var servidor = new MercosApiServer(TokenAplicacao, TokenEmpresa, limiteRequisicoes: 2, janelaSegundos: 1))
            using (var contexto = new BancoContexto())
            {
                for (var codigo = 1; codigo <= 3; codigo++)
                    contexto.Inserir(new Categoria { CodigoCategoria = codigo, DescricaoCategoria = $"Categoria {codigo}", Ativo = true, IntegrarEcommerce = true, DataAtualizacao = DateTime.Now });

                // The run must last at least about one window (0.9 s allows for timer error). This
                // shows the job waited and repeated the request rather than logging a failure.
                var inicio = DateTime.UtcNow;
                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.Produto);

                Assert.True(servidor.Respostas429 > 0);
                Assert.True(DateTime.UtcNow - inicio >= TimeSpan.FromSeconds(0.9));
                Assert.Empty(Erros(contexto));
                // Sorted because the sending order is not asserted. Each category arrives once and
                // gets its link row.
                Assert.Equal(new[] { "Categoria 1", "Categoria 2", "Categoria 3" }, servidor.Registros("categorias").Select(x => x.Value<string>("nome")).OrderBy(x => x).ToArray());
                Assert.Equal(3, contexto.GetTable<CategoriaMaterialIntegracoesApi>().Count());
            }
        }

        [Fact]
        public void PedidoConfirmadoBaixadoComClienteEItens()
        {
            using (var servidor = new MercosApiServer(TokenAplicacao, TokenEmpresa))
            using (var contexto = new BancoContexto())
            {
                var idMercos = PrepararPedidoConfirmado(contexto, servidor);

                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.Pedido);

                Assert.Empty(Erros(contexto));
                // The customer did not exist in the program, so the download created it from the
                // order's fields. The CNPJ is stored both formatted and bare, and the city name
                // resolves to city 1. The salesperson 200 comes from creator 77 through
                // UsuarioMobile and Usuario.
                var cliente = contexto.GetTable<Entidade>().Single(x => x.NumeroCPFCNPJSemFormatacao == "12345678000190");
                Assert.Equal("Mercado Bom Preço Ltda", cliente.Nome);
                Assert.Equal("12.345.678/0001-90", cliente.NumeroCPFCNPJ);
                Assert.Equal(1, cliente.CodigoCidade);
                Assert.Equal(200, cliente.CodigoVendedor);
                // The order's cliente_id 500 becomes the link for the new entity.
                Assert.Equal(500, contexto.GetTable<EntidadeIntegracaoApi>().Single(x => x.CodigoEntidade == cliente.Codigo).CodigoEntidadeApi);

                var pedido = contexto.GetTable<Pedido>().Single();
                Assert.Equal(cliente.Codigo, pedido.CodigoEntidade);
                Assert.Equal(200, pedido.CodigoVendedor);
                // Payment term 3 is found through its link to the service's condition 300, and
                // carteira 8 comes from that term. Status 1 is PENDENTE and freight 9 comes from
                // ConfiguracaoPedido. The value is 2 × 10 = 20.
                Assert.Equal(3, pedido.CodigoFormaPagamento);
                Assert.Equal(8, pedido.CodigoCarteira);
                Assert.Equal(1, pedido.CodigoStatus);
                Assert.Equal(9, pedido.CodigoFrete);
                Assert.Equal(20m, pedido.Valor);
                Assert.Equal(2m, pedido.Quantidade);
                Assert.StartsWith("Entregar pela manhã", pedido.Observacao);
                // The service's order number 1234 goes into the internal note.
                Assert.Equal("Pedido Mobile: 1234", pedido.DescricaoObservacaoInterna);
                // The order type is a VENDA row made during the download, which the second run
                // below sends to the service.
                Assert.Equal("VENDA", contexto.GetTable<TipoPedido>().Single(x => x.CodigoTipoPedido == pedido.CodigoTipoPedido).DescricaoTipoPedido);

                // The item is found by produto_codigo 1, not by the service id 900. The unit price
                // is 10 and the total 2 × 10 = 20. CME 5102 is the in-state CME set on the branch,
                // matching a customer in SC.
                var item = contexto.GetTable<PedidoItem>().Single();
                Assert.Equal(1, item.CodigoMaterial);
                Assert.Equal(2m, item.ValorQuantidade);
                Assert.Equal(10m, item.ValorUnitario);
                Assert.Equal(20m, item.ValorTotal);
                Assert.Equal("UN", item.DescricaoUnidade);
                Assert.Equal(5102, item.CodigoNatureza);
                // The product's description is replaced by the item name in the order.
                Assert.Equal("Refrigerante lata", contexto.GetTable<Material>().Single().Descricao);

                // The order is tied to its service id through PedidoBaixadoMercos, and the item
                // through PedidoItemIntegracaoApi.
                var baixado = contexto.GetTable<PedidoBaixadoMercos>().Single();
                Assert.Equal(pedido.Codigo, baixado.CodigoPedidoEmpresarial);
                Assert.Equal(idMercos, baixado.CodigoPedidoMercos);
                Assert.Equal(item.CodigoId, contexto.GetTable<PedidoItemIntegracaoApi>().Single().CodigoIdItem);

                // A second run downloads nothing again, and sends the order type made for the download.
                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.Pedido);
                Assert.Single(contexto.GetTable<Pedido>());
                Assert.Empty(Erros(contexto));
                Assert.Equal("VENDA", Assert.Single(servidor.Registros("pedidos/tipo")).Value<string>("nome"));
            }
        }

        [Fact]
        public void PedidoDeVendedorSemVinculoNaoHerdaOVendedorDoPedidoAnterior()
        {
            using (var servidor = new MercosApiServer(TokenAplicacao, TokenEmpresa))
            using (var contexto = new BancoContexto())
            {
                // Takes the order the server now holds and changes its number and its creator to
                // 78, a service user with no UsuarioMobile link. It is then posted again as a
                // second order.
                PrepararPedidoConfirmado(contexto, servidor);
                var outro = servidor.Registros("pedidos").Single();
                outro["numero"] = 1235;
                outro["criador_id"] = 78;
                Postar(servidor, "v2/pedidos", outro);

                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.Pedido);

                // Only the order from creator 77 is saved, with salesperson 200. The order from 78
                // is logged as an error instead of taking the previous order's salesperson.
                Assert.Equal(200, contexto.GetTable<Pedido>().Single().CodigoVendedor);
                Assert.Contains(Erros(contexto), x => x.Retorno.Contains("Não existe vendedor 78 vinculado ao usuario."));
            }
        }

        [Fact]
        public void ClientesImportadosAtualizamOCadastroLigado()
        {
            using (var servidor = new MercosApiServer(TokenAplicacao, TokenEmpresa))
            using (var contexto = new BancoContexto())
            {
                // A customer with no link in the program and a blank phone number.
                var novo = new JObject { ["razao_social"] = "Padaria Sol Ltda", ["nome_fantasia"] = "Padaria Sol", ["cnpj"] = "11222333000181", ["cidade"] = "Joinville", ["emails"] = new JArray(), ["telefones"] = new JArray(new JObject { ["numero"] = "" }) };
                Postar(servidor, "v1/clientes", novo);
                var ligado = new JObject { ["razao_social"] = "Mercado Bom Preço Ltda", ["nome_fantasia"] = "Bom Preço", ["cnpj"] = "12345678000190", ["cidade"] = "Joinville", ["emails"] = new JArray(), ["telefones"] = new JArray(new JObject { ["numero"] = "(47) 3333-4444" }) };
                // The id the server gives this customer is linked below to entity 300, with dates
                // a day back, so the service record is the newer of the two.
                var idLigado = Postar(servidor, "v1/clientes", ligado);
                contexto.Inserir(new Entidade { Codigo = 300, Nome = "Mercado", NumeroCPFCNPJ = "12.345.678/0001-90", CodigoCidade = 1, Cliente = true, Ativo = true, DataAtualizacao = DateTime.Now.AddDays(-1) });
                contexto.Inserir(new EntidadeIntegracaoApi { CodigoEmpresa = Empresa, CodigoFilial = Filial, CodigoEntidade = 300, CodigoEntidadeApi = idLigado, DataIntegracao = DateTime.Now.AddDays(-1) });

                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.ImportacaoCliente);

                // The newer change in the service reaches the linked registration.
                var atualizado = contexto.GetTable<Entidade>().Single(x => x.Codigo == 300);
                // Nome takes the service's nome_fantasia, and (47) 3333-4444 is split into area
                // code 47 and the digits 33334444.
                Assert.Equal("Bom Preço", atualizado.Nome);
                Assert.Equal("47", atualizado.NumeroDdd);
                Assert.Equal("33334444", atualizado.Telefone);
                // A customer with an empty phone number is imported without one.
                var importado = contexto.GetTable<Entidade>().Single(x => x.NumeroCPFCNPJSemFormatacao == "11222333000181");
                Assert.Equal("", importado.NumeroDdd);
                // Two customers in total, so the linked one was updated in place and not imported
                // again.
                Assert.Equal(2, contexto.GetTable<Entidade>().Count(x => x.Cliente));
            }
        }

        [Fact]
        public void TitulosEnviadosEExcluidosPorLancamento()
        {
            using (var servidor = new MercosApiServer(TokenAplicacao, TokenEmpresa))
            using (var contexto = new BancoContexto())
            {
                contexto.Inserir(new Entidade { Codigo = 300, Nome = "Cliente", CodigoCidade = 1, Ativo = true, Cliente = true });
                contexto.Inserir(new EntidadeIntegracaoApi { CodigoEmpresa = Empresa, CodigoFilial = Filial, CodigoEntidade = 300, CodigoEntidadeApi = 700, DataIntegracao = DateTime.Now });
                // Two launches for customer 300, with documents NF55 and NF56.
                contexto.ExecutarComando("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER (CD_LANCAMENTO, CD_EMPRESA, CD_ENTIDADE, CD_FILIAL, NR_DOCUMENTO) VALUES (10, 1, 300, 1, 'NF55'), (11, 1, 300, 1, 'NF56')");
                // Three instalments, two for launch 10 and one for launch 11. Each is sent as the
                // document number plus a two-digit instalment number, as NF55-02.
                contexto.ExecutarComando("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA, VL_SALDO) " +
                                         "VALUES (10, 1, '2027-01-10', 50, 50), (10, 2, '2027-02-10', 50, 50), (11, 1, '2027-01-20', 80, 80)");

                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.Financeiro);

                Assert.Empty(Erros(contexto));
                var titulos = servidor.Registros("titulos");
                Assert.Equal(new[] { "NF55-01", "NF55-02", "NF56-01" }, titulos.Select(x => x.Value<string>("numero_documento")).OrderBy(x => x).ToArray());
                // cliente_id is the service id 700 linked to entity 300, not the program code.
                Assert.All(titulos, x => Assert.Equal(700, x.Value<long>("cliente_id")));
                Assert.Equal(3, contexto.GetTable<TitulosAReceberParcelasIntegracoesApi>().Count());

                // The launch 10 is deleted in the program: its instalments are marked deleted in the service and unlinked.
                Integracao(contexto, servidor).IntegrarExcluirTitulosPorLancamentoOuFaturamento(10);

                Assert.Empty(Erros(contexto));
                // Deleted titles stay on the server with excluido set. Only launch 10's link rows
                // are removed, leaving launch 11's row.
                var excluidos = servidor.Registros("titulos").Where(x => x.Value<bool>("excluido")).Select(x => x.Value<string>("numero_documento")).OrderBy(x => x);
                Assert.Equal(new[] { "NF55-01", "NF55-02" }, excluidos.ToArray());
                Assert.Equal(11, contexto.GetTable<TitulosAReceberParcelasIntegracoesApi>().Single().CodigoLancamento);

                // When the service refuses the change, the caller is told and the link stays.
                var ligacao = contexto.GetTable<TitulosAReceberParcelasIntegracoesApi>().Single();
                // Points the remaining link at a service id that does not exist, so the deletion
                // request fails.
                contexto.GetTable<TitulosAReceberParcelasIntegracoesApi>().Set(x => x.CodigoParcelaApi, 99999L).Update();
                // Unlike ExecutarIntegracao, this method throws a plain Exception with a fixed
                // message. It also logs the error as ExportacaoAReceber and keeps the link row,
                // which is checked by its Codigo.
                var falha = Assert.Throws<Exception>(() => Integracao(contexto, servidor).IntegrarExcluirTitulosPorLancamentoOuFaturamento(11));
                Assert.Equal("Ocorreu uma falha ao excluir os lançamentos integrados com a Mercos!", falha.Message);
                Assert.Equal(TipoServicoIntegracao.ExportacaoAReceber, Assert.Single(Erros(contexto)).TipoServico);
                Assert.Equal(ligacao.Codigo, contexto.GetTable<TitulosAReceberParcelasIntegracoesApi>().Single().Codigo);
            }
        }

        [Fact]
        public void ClientesExportadosComSegmentoELiberacaoDoVendedor()
        {
            using (var servidor = new MercosApiServer(TokenAplicacao, TokenEmpresa))
            using (var contexto = new BancoContexto())
            {
                // Group 4 is flagged for web orders and becomes the service segment the customer
                // refers to.
                contexto.Inserir(new EntidadeGrupo { Codigo = 4, Descricao = "Supermercados", IntegracaoPedidoWeb = true, DataAtualizacao = DateTime.Now });
                contexto.Inserir(new Entidade { Codigo = 200, Nome = "Vendedor", CodigoCidade = 1, Ativo = true });
                // User 1 is tied to entity 200 and to service user 77. The test expects the
                // customer's salesperson 200 to become a permission for user 77.
                contexto.Inserir(new Usuario { Login = "vend", NomeUsuario = "Vendedor", CodigoEntidade = 200 });
                contexto.Inserir(new UsuarioMobile { CodigoEmpresa = Empresa, CodigoFilial = Filial, CodigoUsuario = 1, CodigoMobileApi = 77 });
                contexto.Inserir(new Entidade
                {
                    Codigo = 300, Nome = "Mercado Bom Preço Ltda", NomeFantasia = "Bom Preço", NumeroCPFCNPJ = "12.345.678/0001-90", CodigoCidade = 1,
                    Cliente = true, Ativo = true, CodigoVendedor = 200, CodigoGrupo = 4, Email = "compras@bompreco.com", DataAtualizacao = DateTime.Now
                });
                // An 11-digit CPF customer, so it goes with tipo F, while the CNPJ customer goes
                // with J.
                contexto.Inserir(new Entidade { Codigo = 301, Nome = "Cliente Inativo", NumeroCPFCNPJ = "111.222.333-44", CodigoCidade = 1, Cliente = true, Ativo = false, CodigoVendedor = 200, DataAtualizacao = DateTime.Now });

                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.ExportacaoCliente);

                Assert.Empty(Erros(contexto));
                var segmento = Assert.Single(servidor.Registros("segmentos"));
                Assert.Equal("Supermercados", segmento.Value<string>("nome"));
                var clientes = servidor.Registros("clientes");
                Assert.Equal(2, clientes.Count);
                // The inactive customer goes as deleted, with no seller permission.
                var inativo = clientes.Single(x => x.Value<string>("cnpj") == "11122233344");
                Assert.True(inativo.Value<bool>("excluido"));
                Assert.Equal("F", inativo.Value<string>("tipo"));
                var cliente = clientes.Single(x => x.Value<string>("cnpj") == "12345678000190");
                Assert.False(cliente.Value<bool>("excluido"));
                Assert.Equal("Mercado Bom Preço Ltda", cliente.Value<string>("razao_social"));
                // nome_fantasia is prefixed with the program code, as 300 - Bom Preço, and the
                // document is sent without punctuation.
                Assert.Equal("300 - Bom Preço", cliente.Value<string>("nome_fantasia"));
                Assert.Equal("J", cliente.Value<string>("tipo"));
                Assert.Equal("Joinville", cliente.Value<string>("cidade"));
                var liberacao = Assert.Single(servidor.Registros("usuarios_clientes"), x => x.Value<long>("cliente_id") == cliente.Value<long>("id"));
                Assert.Equal(77, liberacao.Value<long>("usuario_id"));

                var ligacao = contexto.GetTable<EntidadeIntegracaoApi>().Single(x => x.CodigoEntidade == 300);
                Assert.Equal(cliente.Value<long>("id"), ligacao.CodigoEntidadeApi);
                Assert.Equal(segmento.Value<long>("id"), contexto.GetTable<ClienteSegmentoIntegracaoApi>().Single().CodigoSegmentoApi);

                // A customer deactivated in the program is marked deleted in the service.
                contexto.GetTable<Entidade>().Where(x => x.Codigo == 300).Set(x => x.Ativo, false).Set(x => x.DataAtualizacao, DateTime.Now.AddMinutes(1)).Update();
                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.ExportacaoCliente);

                Assert.Empty(Erros(contexto));
                var excluido = servidor.Registros("clientes").Single(x => x.Value<long>("id") == cliente.Value<long>("id"));
                Assert.True(excluido.Value<bool>("excluido"));
                // The segment, sent after the customers were read, goes with the customer's next sending.
                Assert.Equal(segmento.Value<string>("id"), excluido.Value<string>("segmento_id"));
                // After the deletion is sent, entity 300 has no link row left.
                Assert.Null(contexto.GetTable<EntidadeIntegracaoApi>().FirstOrDefault(x => x.CodigoEntidade == 300));
            }
        }

        [Fact]
        public void StatusAlteradoNoSistemaEnviadoAoPedidoBaixado()
        {
            using (var servidor = new MercosApiServer(TokenAplicacao, TokenEmpresa))
            using (var contexto = new BancoContexto())
            {
                var idMercos = PrepararPedidoConfirmado(contexto, servidor);
                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.Pedido);
                // The order is downloaded first, and then its status is changed in the program to
                // the new EM SEPARACAO.
                contexto.Inserir(new StatusGlobal { Codigo = 2, DescricaoStatus = "EM SEPARACAO" });
                contexto.GetTable<Pedido>().Set(x => x.CodigoStatus, 2).Update();

                // The second run creates EM SEPARACAO as a custom status in the service and sets
                // it on the downloaded order.
                Integracao(contexto, servidor).ExecutarIntegracao(EnumTipoIntegracao.Pedido);

                Assert.Empty(Erros(contexto));
                var status = Assert.Single(servidor.Registros("pedidos/status"));
                // The name field is looked up without regard to case.
                Assert.Equal("EM SEPARACAO", status.GetValue("nome", StringComparison.OrdinalIgnoreCase).Value<string>());
                var pedido = servidor.Registros("pedidos").Single(x => x.Value<long>("id") == idMercos);
                Assert.Equal(status.Value<long>("id"), pedido.Value<long>("status_custom_id"));
                // The download row now holds status 2.
                Assert.Equal(2, contexto.GetTable<PedidoBaixadoMercos>().Single().CodigoStatusEmpresarial);
            }
        }

        /// <summary>
        /// The program's side of an order download (state, CMEs, pending status, payment term linked to the
        /// service's id 300, salesperson linked to the service's user 77, product 1) and a confirmed order of
        /// a new customer in the service; returns the order's id in the service.
        /// </summary>
        private static long PrepararPedidoConfirmado(BancoContexto contexto, MercosApiServer servidor)
        {
            // A state row for SC with no FCP percentage.
            contexto.ExecutarComando("INSERT INTO TBL_ENDERECO_ESTADOS (CD_ESTADO, DS_UF, NR_PERCENTUAL_FCP) VALUES (42, 'SC', 0)");
            // Sets the in-state (5102) and out-of-state (6102) CMEs on every branch row. The Cme
            // rows below give them their descriptions.
            contexto.ExecutarComando("UPDATE TBL_EMPRESAS_FILIAIS SET CD_CME_DUF = 5102, DS_CME_DUF = 'VENDA NO ESTADO', CD_CME_FUF = 6102, DS_CME_FUF = 'VENDA FORA DO ESTADO'");
            contexto.Inserir(new Cme { Codigo = 5102, Descricao = "VENDA NO ESTADO" });
            contexto.Inserir(new Cme { Codigo = 6102, Descricao = "VENDA FORA DO ESTADO" });
            contexto.Inserir(new StatusGlobal { Codigo = 1, DescricaoStatus = "PENDENTE" });
            contexto.Inserir(new FormaPagamento { Codigo = 3, Descricao = "30 DIAS", CodigoCarteira = 8, Ativo = true, IntegradoPedidoWeb = true });
            // Links payment term 3 to the service's condition 300, which the order's
            // condicao_pagamento_id refers to.
            contexto.Inserir(new FormaPagamentoIntegracaoApi { CodigoEmpresa = Empresa, CodigoFilial = Filial, CodigoFormaPagamento = 3, CodigoFormaPagamentoApi = 300, DataIntegracao = DateTime.Now });
            contexto.Inserir(new Entidade { Codigo = 200, Nome = "Vendedor", CodigoCidade = 1, Ativo = true });
            contexto.Inserir(new Usuario { Login = "vend", NomeUsuario = "Vendedor", CodigoEntidade = 200 });
            // UsuarioMobile maps user 1 to service user 77, the order's criador_id, and Usuario
            // ties the login to entity 200, the salesperson.
            contexto.Inserir(new UsuarioMobile { CodigoEmpresa = Empresa, CodigoFilial = Filial, CodigoUsuario = 1, CodigoMobileApi = 77 });
            InserirProduto(contexto, 1, "Refrigerante", 7.5m);

            // An order in the service's shape: status 2, and customer 500 with CNPJ, city and
            // contacts. It has creator 77, condition 300, and one item of 2 × 10 that refers to
            // product code 1.
            var pedidoMercos = new JObject
            {
                ["numero"] = 1234, ["status"] = "2", ["cliente_id"] = 500, ["cliente_cnpj"] = "12.345.678/0001-90",
                ["cliente_razao_social"] = "Mercado Bom Preço Ltda", ["cliente_nome_fantasia"] = "Bom Preço", ["cliente_cidade"] = "Joinville",
                ["cliente_rua"] = "Rua das Flores", ["cliente_numero"] = "10", ["cliente_cep"] = "89200000",
                ["cliente_email"] = new JArray("compras@bompreco.com"), ["cliente_telefone"] = new JArray("(47) 3333-4444"),
                ["criador_id"] = 77, ["condicao_pagamento_id"] = 300, ["transportadora_id"] = 0, ["data_emissao"] = DateTime.Today.ToString("yyyy-MM-dd"),
                ["total"] = 20m, ["observacoes"] = "Entregar pela manhã", ["endereco_entrega"] = new JObject(),
                ["itens"] = new JArray(new JObject
                {
                    ["produto_id"] = 900, ["produto_codigo"] = "1", ["produto_nome"] = "Refrigerante lata", ["quantidade"] = 2m,
                    ["preco_tabela"] = 10m, ["preco_liquido"] = 10m, ["descontos_do_vendedor"] = new JArray(),
                    ["descontos_de_promocoes"] = new JArray(), ["descontos_de_politicas"] = new JArray()
                })
            };
            // Returns the id the server assigned to the order.
            return Postar(servidor, "v2/pedidos", pedidoMercos);
        }

        /// <summary>Creates a record in the stand-in as the service's own users would (e.g. an order taken by a salesperson).</summary>
        private static long Postar(MercosApiServer servidor, string recurso, JObject registro)
        {
            using (var cliente = new WebClient())
            {
                cliente.Headers["ApplicationToken"] = TokenAplicacao;
                cliente.Headers["CompanyToken"] = TokenEmpresa;
                cliente.Headers[HttpRequestHeader.ContentType] = "application/json";
                cliente.Encoding = Encoding.UTF8;
                // WebClient throws WebException on an error status, so a refused post fails the
                // test here.
                cliente.UploadString(servidor.UrlApi + recurso, registro.ToString());
                // The new record's id comes back in the MeusPedidosID response header, not in the
                // body.
                return long.Parse(cliente.ResponseHeaders["MeusPedidosID"]);
            }
        }
    }
}
