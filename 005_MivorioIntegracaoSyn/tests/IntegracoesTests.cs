/*
 * Drives each integration class end to end. The tests build layout records in code and call
 * Integrar, which posts them through ApiSyn to the server held by SynFixture. They then read the
 * last payload that server recorded and check the lines, their order by identifier letter and the
 * request fields around them. All tests share one fixture and the ApiSyn.UrlBase set on the type,
 * so they belong to the "Syn" collection, which xUnit runs one test at a time. Fornecedor is also
 * used by ConteudoLinhaTests.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.IntegracaoSyn.Api;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Mivorio.IntegracaoSyn.Entidades.Requisicoes;
using Mivorio.IntegracaoSyn.Excecoes;
using Mivorio.IntegracaoSyn.Integracoes;
using Xunit;
using Contabil = Mivorio.IntegracaoSyn.Entidades.Lancamentos.Contabil;
using Cte = Mivorio.IntegracaoSyn.Entidades.Lancamentos.Cte;
using Entrada = Mivorio.IntegracaoSyn.Entidades.Lancamentos.Entrada;
using Inventario = Mivorio.IntegracaoSyn.Entidades.Lancamentos.Inventario;
using NfceCfe = Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe;
using Pagar = Mivorio.IntegracaoSyn.Entidades.Lancamentos.Duplicata.Pagar;
using Pdv = Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv;
using PlanoConta = Mivorio.IntegracaoSyn.Entidades.Lancamentos.PlanoConta;
using Receber = Mivorio.IntegracaoSyn.Entidades.Lancamentos.Duplicata.Receber;
using Saida = Mivorio.IntegracaoSyn.Entidades.Lancamentos.Saida;
using TipoPagamento = Mivorio.IntegracaoSyn.Entidades.Enumeradores.TipoPagamento;

namespace MivorioIntegracaoSyn.Tests
{
    /// <summary>
    /// Each integration class on records made here, sent through ApiSyn to the Syn stand-in: the
    /// lines it posted, the request around them and the answer it read back.
    /// </summary>
    [Collection("Syn")]
    public class IntegracoesTests
    {
        /// <summary>
        /// Document date shared by the records and passed to Integrar; the expected lines write it
        /// day first, as dd/MM/yyyy.
        /// </summary>
        private static readonly DateTime Data = new DateTime(2024, 3, 5);
        private readonly SynFixture _syn;

        /// <summary>
        /// The fixture is shared by every test of the collection, while xUnit builds a new instance
        /// of this class for each test, so Apontar runs before every test.
        /// </summary>
        public IntegracoesTests(SynFixture syn)
        {
            _syn = syn;
            _syn.Apontar();
        }

        /// <summary>
        /// Tests of one collection run one at a time, so the last payload the server recorded is
        /// the one this test sent.
        /// </summary>
        private SynApi.DadosRecebidos Ultimo() => _syn.Servidor.Recebidos.Last();

        /// <summary>
        /// The first field of each line is its record identifier, so this array shows which blocks
        /// were posted and in what order.
        /// </summary>
        private static string[] Identificadores(SynApi.DadosRecebidos recebido) =>
            recebido.Linhas.Select(l => l.Split(';')[0]).ToArray();

        /// <summary>
        /// Internal so that ConteudoLinhaTests can check this record's line too; properties left
        /// unset come out as empty or 0 fields.
        /// </summary>
        internal static Pessoa Fornecedor() => new Pessoa
        {
            NomePessoa = "Comercial Silva Ltda",
            TipoInscricaoFederal = TipoInscricaoFederal.Cnpj,
            InscricaoFederal = "98765432000110",
            Logradouro = "Rua",
            Endereco = "das Flores",
            NumeroEndereco = 120,
            Bairro = "Centro",
            SiglaEstado = "SP",
            CodigoRais = "3550308",
            Cep = "01001000",
            Ddd = 11,
            Telefone = 33334444,
            InscricaoEstadual = "123456789",
            Email = "compras@silva.example"
        };

        private static Produto Produto() => new Produto { CodigoEmpresa = "1", Referencia = "P-10", Descricao = "Parafuso", UnidadeMedida = "UN" };

        /// <summary>
        /// Values are picked to exercise formatting. ValorIpi 10.125 rounds away from zero to 10,13
        /// rather than 10,12, ValorDesconto 5.5 keeps its one place as 5,5, and Complemento carries
        /// a ';' and a line break that the text field must remove.
        /// </summary>
        internal static Saida.DocumentoFiscal DocumentoSaida() => new Saida.DocumentoFiscal
        {
            CodigoEstabelecimento = "12345678000190",
            CodigoFornecedor = "98765432000110",
            NumeroDocumento = 1520,
            NumeroFinal = 1520,
            Especie = "NFE",
            Serie = "1",
            DataEmissao = Data,
            ValorContabil = 1234.5m,
            BaseCalculoIpi = 1000m,
            ValorIpi = 10.125m,
            CodigoModeloDocumentoFiscal = 55,
            ChaveEletronica = "35240312345678000190550010000015201000015200",
            CodigoHistoricoObservacao = 7,
            Complemento = " Venda; a prazo\r\nloja 2 ",
            ValorDesconto = 5.5m,
            ValorFrete = 12.30m,
            ContribuinteCms = "1",
            EminenteDocumentoFiscal = "P",
            TipoPagamento = TipoPagamento.APrazo,
            MeioPagamento = 3,
            ModalidadeFrete = 9,
            CodigoSituacaoDocumentoFiscal = TipoSituacaoDocumentoFiscal.DocumentoCancelado,
            CodigoRaisOrigem = 3550308,
            Cancelado = true
        };

        [Fact]
        public void Saidas_posta_as_linhas_de_cada_segmento_na_ordem_do_layout()
        {
            var lancamento = new Saida.Lancamento
            {
                Fornecedores = new List<Pessoa> { Fornecedor() },
                Produtos = new List<Produto> { Produto() },
                Segmentos = new List<Saida.Segmentos>
                {
                    new Saida.Segmentos
                    {
                        DocumentosFiscais = new List<Saida.DocumentoFiscal> { DocumentoSaida() },
                        ImpostosCfop = new List<ImpostoCfop> { new ImpostoCfop { Natureza = 5102 } },
                        DetalhamentosProdutos = new List<DetalhamentoProduto> { new DetalhamentoProduto { Sequencia = 1 } },
                        ImpostosFederais = new List<ImpostoFederal> { new ImpostoFederal { Sequencia = 1 } },
                        DuplicatasAReceber = new List<DuplicataSegmento> { new DuplicataSegmento { Duplicata = 1520 } },
                        DuplicatasAReceberParcelas = new List<DuplicataParcelaSegmento> { new DuplicataParcelaSegmento { DuplicatasPagar = 1520, NumeroParcela = "1/1", DataVencimento = Data.AddDays(30), ValorParcela = 1234.50m } },
                        ImpostosIbsCbs = null,
                        ImpostosEstaduais = new List<ImpostoEstadual> { new ImpostoEstadual { Sequencia = 1 } },
                        ImpostosRetidos = new List<ImpostoRetidoSaida> { new ImpostoRetidoSaida() },
                        CentroCustos = new List<CentroCusto> { new CentroCusto() }
                    }
                }
            };

            // Integrar builds the lines, posts them and returns the answer; the date passed here
            // is what the server records as DataDocumentos.
            var retorno = new SaidasIntegracao(SynFixture.DadosErp(), TipoServico.NotaSaida).Integrar(lancamento, Data);

            var recebido = Ultimo();
            Assert.True(retorno.Sucesso);
            // The DadosId the caller gets back equals the one the server recorded for this
            // payload.
            Assert.Equal(recebido.DadosId, retorno.Dados.DadosId);
            Assert.Equal((int)TipoServico.NotaSaida, recebido.GrupoLayout);
            Assert.Equal("2.00", recebido.Versao);
            Assert.Equal("12345678000190", recebido.CnpjCliente);
            // This CNPJ appears in none of the records, so it travels with the request data around
            // the lines, not inside them.
            Assert.Equal(new[] { "11222333000144" }, recebido.CnpjsContabilidade);
            Assert.Equal(Data, recebido.DataDocumentos);
            // No "I" (IBS/CBS list is null) and no "N" (cost centres are never written).
            Assert.Equal(new[] { "A", "B", "C", "D", "E", "F", "G", "H", "J", "K" }, Identificadores(recebido));
            // Full expected C line, 40 fields. ValorContabil 1234.5 becomes 1234,50 and
            // BaseCalculoIpi 1000 becomes 1000,00, so those fields are fixed at two places.
            // Complemento " Venda; a prazo\r\nloja 2 " loses the ';', has its line break turned
            // into a space and is trimmed to Venda a prazo loja 2.
            Assert.Equal(string.Join(";", new[]
            {
                "C", "12345678000190", "98765432000110", "1520", "1520", "NFE", "1", "", "", "05/03/2024",
                "1234,50", "1000,00", "10,13", "0,00", "0,00", "55", "35240312345678000190550010000015201000015200", "", "", "7",
                "Venda a prazo loja 2", "5,5", "", "12,30", "", "", "", "", "1", "P",
                "0", "1", "3", "9", "2", "", "3550308", "", "", "1"
            }), recebido.Linhas[2]);
            // The eighth line is the receivable parcel: its due date is Data plus 30 days, and
            // ValorParcela prints with two places.
            Assert.Equal("H;00;1520;1/1;04/04/2024;1234,50", recebido.Linhas[7]);
        }

        [Fact]
        public void Entradas_posta_fornecedores_produtos_e_os_blocos_do_segmento()
        {
            var lancamento = new Entrada.Lancamento
            {
                Fornecedores = new List<Pessoa> { Fornecedor() },
                Produtos = new List<Produto> { Produto() },
                Segmentos = new List<Entrada.Segmentos>
                {
                    new Entrada.Segmentos
                    {
                        // DataEntrada is one day after DataEmissao, so the two date fields can be
                        // told apart in the expected line.
                        DocumentosFiscais = new List<Entrada.DocumentoFiscal> { new Entrada.DocumentoFiscal { NumeroDocumento = 88, DataEntrada = Data.AddDays(1), DataEmissao = Data, ValorContabil = 300m } },
                        ImpostosCfop = new List<ImpostoCfop>(),
                        DetalhamentosProdutos = new List<DetalhamentoProduto>(),
                        ImpostosFederais = new List<ImpostoFederal>(),
                        DuplicatasAPagar = new List<DuplicataSegmento> { new DuplicataSegmento { Duplicata = 88 } },
                        DuplicatasAPagarParcelas = new List<DuplicataParcelaSegmento>(),
                        ImpostosIbsCbs = new List<ImpostoIbsCbs> { new ImpostoIbsCbs { Sequencia = 1, ReferenciaProduto = "P-10", DataLancamento = Data } },
                        ImpostosEstaduais = new List<ImpostoEstadual>(),
                        ImpostosRetidos = new List<ImpostoRetidoEntrada> { new ImpostoRetidoEntrada { CodigoCFOP = 1933 } }
                    }
                }
            };

            var retorno = new EntradasIntegracao(SynFixture.DadosErp(), TipoServico.Entrada).Integrar(lancamento, Data);

            var recebido = Ultimo();
            Assert.Equal(retorno.Dados.DadosId, recebido.DadosId);
            Assert.Equal((int)TipoServico.Entrada, recebido.GrupoLayout);
            // Empty lists add no lines. Only the supplier, product, document, payable, IBS/CBS
            // entry and withheld tax are posted.
            Assert.Equal(new[] { "A", "B", "C", "G", "I", "L" }, Identificadores(recebido));
            var documento = recebido.Linhas[2].Split(';');
            // Unset strings give empty fields, DataEntrada comes before DataEmissao, and 300m is
            // written with two places as 300,00.
            Assert.Equal(new[] { "C", "", "", "88", "", "", "", "", "06/03/2024", "05/03/2024", "300,00" }, documento.Take(11));
            // The IBS/CBS line begins with Sequencia, ReferenciaProduto and DataLancamento.
            Assert.StartsWith("I;1;P-10;05/03/2024;", recebido.Linhas[4]);
        }

        [Fact]
        public void Cte_posta_o_conhecimento_com_seus_impostos_e_duplicatas()
        {
            var lancamento = new Cte.Lancamento
            {
                Fornecedores = new List<Pessoa> { Fornecedor() },
                Produtos = new List<Produto>(),
                Segmentos = new List<Cte.Segmentos>
                {
                    new Cte.Segmentos
                    {
                        DocumentosFiscais = new List<Cte.DocumentoFiscal> { new Cte.DocumentoFiscal { NumeroDocumento = 451, Especie = "CTE", DataEmissao = Data, ValorContabil = 850m, CodigoModeloDocumentoFiscal = 57 } },
                        ImpostosCfop = new List<ImpostoCfop> { new ImpostoCfop { Natureza = 5353, TipoImposto = TipoImposto.Icms, ValorContabilImposto = 850m } },
                        DetalhamentosProdutos = new List<DetalhamentoProduto>(),
                        ImpostosFederais = new List<ImpostoFederal>(),
                        DuplicatasAReceber = new List<DuplicataSegmento> { new DuplicataSegmento { Duplicata = 451 } },
                        DuplicatasAReceberParcelas = new List<DuplicataParcelaSegmento> { new DuplicataParcelaSegmento { DuplicatasPagar = 451, NumeroParcela = "1", DataVencimento = Data, ValorParcela = 850m } }
                    }
                }
            };

            new CteIntegracao(SynFixture.DadosErp(), TipoServico.CTE).Integrar(lancamento, Data);

            var recebido = Ultimo();
            Assert.Equal((int)TipoServico.CTE, recebido.GrupoLayout);
            // With Produtos empty no B line is posted, and the other empty lists add nothing,
            // which leaves five lines.
            Assert.Equal(new[] { "A", "C", "D", "G", "H" }, Identificadores(recebido));
            // NumeroFinal is left unset and comes out as 0, unlike the unset text fields, which
            // are empty.
            Assert.StartsWith("C;;;451;0;CTE;;;;05/03/2024;850,00;", recebido.Linhas[1]);
            // In the fully set ImpostoCfop of ConteudoLinhaTests these fields hold numbers. Here
            // the unset base, rate and tax are empty, while the last two fields stay 0.
            Assert.Equal("D;5353;1;850;;;;0;0", recebido.Linhas[2]);
        }

        /// <summary>
        /// Pairs each class with its service type, so one theory runs the same lancamento through
        /// both classes and expects the same lines.
        /// </summary>
        public static IEnumerable<object[]> NfceCfe_classes() => new[]
        {
            new object[] { typeof(NfceIntegracao), TipoServico.Nfce },
            new object[] { typeof(CfeIntegracao), TipoServico.Cfe }
        };

        [Theory]
        [MemberData(nameof(NfceCfe_classes))]
        public void Nfce_e_Cfe_postam_o_cabecalho_e_as_parcelas(Type classe, TipoServico tipo)
        {
            var lancamento = new NfceCfe.Lancamento
            {
                Fornecedores = new List<Pessoa>(),
                Produtos = new List<Produto> { Produto() },
                Segmentos = new List<NfceCfe.Segmentos>
                {
                    new NfceCfe.Segmentos
                    {
                        // ValorContabil 59.9m and BaseCalculoIpi 59.90m are equal numbers with
                        // different scales. The expected fields 59,9 and 59,90 show that the first
                        // keeps its own scale while the second is fixed at two places.
                        CabecalhoDocumentoFiscal = new List<NfceCfe.CabecalhoDocumentoFiscal> { new NfceCfe.CabecalhoDocumentoFiscal { CodigoEmpresa = "1", NumeroNf = 300, NumeroNfFinal = 300, DataLancamentoFiscal = Data, ValorContabil = 59.9m, BaseCalculoIpi = 59.90m, Cancelada = true } },
                        ImpostoCfop = new List<NfceCfe.ImpostoCfop>(),
                        DetalhamentoDocumentoFiscal = new List<NfceCfe.DetalhamentoDocumentoFiscal>(),
                        ImpostoFederal = new List<ImpostoFederal>(),
                        DuplicatasReceber = new List<DuplicataSegmento> { new DuplicataSegmento { Duplicata = 300 } },
                        ParcelasDuplicatasReceber = new List<DuplicataParcelaSegmento> { new DuplicataParcelaSegmento { DuplicatasPagar = 300, NumeroParcela = "1", DataVencimento = Data, ValorParcela = 59.9m } }
                    }
                }
            };
            // Built by reflection from the theory's type, with the same two constructor arguments
            // as the other tests, and used through the shared IIntegracao interface.
            var integracao = (Mivorio.IntegracaoSyn.IIntegracao<NfceCfe.Lancamento>)Activator.CreateInstance(classe, SynFixture.DadosErp(), tipo);

            integracao.Integrar(lancamento, Data);

            var recebido = Ultimo();
            Assert.Equal((int)tipo, recebido.GrupoLayout);
            // Fornecedores is empty, so there is no A line and the header is the second line.
            Assert.Equal(new[] { "B", "C", "G", "H" }, Identificadores(recebido));
            var cabecalho = recebido.Linhas[1].Split(';');
            Assert.Equal(40, cabecalho.Length);
            Assert.Equal(new[] { "C", "1", "", "300", "300" }, cabecalho.Take(5));
            Assert.Equal("05/03/2024", cabecalho[8]);
            Assert.Equal("59,9", cabecalho[10]);
            Assert.Equal("59,90", cabecalho[11]);
            // Cancelada true is written as 1 in the last of the 40 fields.
            Assert.Equal("1", cabecalho[39]);
        }

        [Fact]
        public void LancamentoFiscal_posta_cupom_reducao_z_totalizadores_e_impressora()
        {
            var lancamento = new Pdv.Lancamento
            {
                Segmentos = new List<Pdv.Segmentos>
                {
                    new Pdv.Segmentos
                    {
                        LancamentoCabecalhoCupom = new List<Pdv.CabecalhoCupom> { new Pdv.CabecalhoCupom { NumeroNf = 10, NumeroNfFinal = 25, DataLancamentoFiscal = Data } },
                        ReducaoZ = new List<Pdv.ReducaoZ> { new Pdv.ReducaoZ { CodigoEmpresa = "1", CodigoReducaoZ = 7, CodigoImpressoraFiscal = 2, DataLancamentoFiscal = Data, CupomInicial = 10, CupomFinal = 25, TotalBruto = 1000.00m } },
                        TotalizadoresICms = new List<Pdv.ImpostoIcms> { new Pdv.ImpostoIcms { AliquotaIcms = 18m, BaseCalculoIcms = 100.00m, ValorIcms = 18.00m } },
                        ImpressoraFiscal = new List<Pdv.ImpressoraFiscal> { new Pdv.ImpressoraFiscal { CnpjEmpresa = "12345678000190", CodigoImpressoraFiscal = 2, NumeroSerie = "BE0123", NumeroCaixaEcf = 1 } },
                        ImpostosCfop = new List<Pdv.ImpostoCfop> { new Pdv.ImpostoCfop { CodigoNatureza = 5102 } },
                        DetalhamentoCupom = new List<Pdv.DetalhamentoCupom> { new Pdv.DetalhamentoCupom { Sequencia = 1 } },
                        ImpostosFederais = new List<ImpostoFederal> { new ImpostoFederal { Sequencia = 1 } }
                    }
                }
            };

            new LancamentoFiscalIntegracao(SynFixture.DadosErp(), TipoServico.Pdv).Integrar(lancamento, Data);

            var recebido = Ultimo();
            Assert.Equal((int)TipoServico.Pdv, recebido.GrupoLayout);
            // F is posted both first and last, so identifier letters alone cannot tell those two
            // lines apart; ReducaoZ, the ICMS totals and the printer follow the first F.
            Assert.Equal(new[] { "F", "D", "E", "C", "G", "H", "F" }, Identificadores(recebido));
            // TotalBruto 1000.00m keeps two places as 1000,00; the two 0 fields between the coupon
            // range and it come from numbers left unset.
            Assert.StartsWith("D;1;7;2;05/03/2024;10;25;0;0;1000,00;", recebido.Linhas[1]);
            // AliquotaIcms 18m prints as 18, while the base and the value print with two places.
            Assert.Equal("E;18;100,00;18,00", recebido.Linhas[2]);
            // The empty fields and the 0 come from properties left unset, and the line ends with a
            // separator after an empty last field.
            Assert.Equal("C;12345678000190;2;;BE0123;;0;1;", recebido.Linhas[3]);
        }

        [Fact]
        public void LancamentoContabil_posta_os_lancamentos_contabeis_antes_dos_gerenciais_de_cada_segmento()
        {
            // Local builder of one segment holding one accounting entry and one management entry,
            // both with the same amount.
            Contabil.Segmentos Segmento(string documento, decimal valor) => new Contabil.Segmentos
            {
                LancamentoContabil = new List<Contabil.DocumentoContabil>
                {
                    new Contabil.DocumentoContabil { Filial = "0001", Data = Data, NumeroDocumento = documento, ContaDebito = "1.1.01", DescricaoContaDebito = "Caixa", ContaCredito = "3.1.01", DescricaoContaCredito = "Receita de vendas", Valor = valor, CodigoHistorico = "12", Complemento = "Venda a vista" }
                },
                LancamentoGerencial = new List<Contabil.DocumentoGerencial> { new Contabil.DocumentoGerencial { NaturezaLancamento = "D", CodigoCentroCusto = "10", ValorLancamentoGerencial = valor } }
            };
            var lancamento = new Contabil.Lancamento { Segmentos = new List<Contabil.Segmentos> { Segmento("NF 1520", 1500.00m), Segmento("NF 1521", 20m) } };

            new LancamentoContabilntegracao(SynFixture.DadosErp(), TipoServico.LancamentoContabil).Integrar(lancamento, Data);

            var recebido = Ultimo();
            // Each segment's C line is followed by its XX line before the next segment starts.
            // 1500.00m prints as 1500,00 but 20m as 20, so Valor keeps each value's own scale.
            Assert.Equal(new[]
            {
                "C;0001;05/03/2024;;NF 1520;1.1.01;Caixa;3.1.01;Receita de vendas;1500,00;12;Venda a vista",
                "XX;D;10;1500,00",
                "C;0001;05/03/2024;;NF 1521;1.1.01;Caixa;3.1.01;Receita de vendas;20;12;Venda a vista",
                "XX;D;10;20"
            }, recebido.Linhas);
        }

        [Fact]
        public void PlanoConta_posta_uma_linha_por_conta()
        {
            var lancamento = new PlanoConta.Lancamento
            {
                Entidade = new List<PlanoContaContabil>
                {
                    new PlanoContaContabil { CnpjFilial = "12.345.678/0001-90", TipoContaContabil = TipoContaContabil.Sintetica, ClassificacaoContaContabil = "1", CodigoContaContabil = 1, NomeContaContabil = "Ativo" },
                    new PlanoContaContabil { CnpjFilial = "12.345.678/0001-90", TipoContaContabil = TipoContaContabil.Analitica, ClassificacaoContaContabil = "1.1.01", CodigoContaContabil = 101, NomeContaContabil = "Caixa geral", CodigoContaContabilEscritorioContabil = 5 }
                }
            };

            new PlanoContaIntegracao(SynFixture.DadosErp(), TipoServico.PlanoConta).Integrar(lancamento, Data);

            // Sintetica and Analitica come out as their enum numbers 1 and 2. The first account
            // leaves its office account code unset, which gives an empty last field, and the CNPJ
            // keeps its punctuation.
            Assert.Equal(new[] { "P;12.345.678/0001-90;1;1;1;Ativo;", "P;12.345.678/0001-90;2;1.1.01;101;Caixa geral;5" }, Ultimo().Linhas);
        }

        [Fact]
        public void Inventario_posta_os_produtos_e_depois_o_estoque()
        {
            var lancamento = new Inventario.Lancamento
            {
                Produtos = new List<Produto> { Produto() },
                Inventario = new List<Inventario.Inventario>
                {
                    new Inventario.Inventario { CpfCnpjEstabelecimento = "12345678000190", ReferenciaProduto = "P-10", DescricaoProduto = "Parafuso", NumeroNCM = "73181500", DataInventario = new DateTime(2023, 12, 31), QuantidadeEstoque = 10.5m, ValorUnitario = 2.40m, ValorTotal = 25.2 }
                }
            };

            new InventarioIntegracao(SynFixture.DadosErp(), TipoServico.Inventario).Integrar(lancamento, Data);

            var recebido = Ultimo();
            // The products are posted before the inventory line.
            Assert.Equal(new[] { "B", "I" }, Identificadores(recebido));
            // ValorTotal is a double, 25.2, and prints as 25,2. QuantidadeEstoque 10.5m prints as
            // 10,5 and ValorUnitario 2.40m as 2,40. The unset field after the CNPJ is 0.
            Assert.Equal("I;12345678000190;0;P-10;Parafuso;73181500;31/12/2023;10,5;2,40;25,2", recebido.Linhas[1]);
        }

        [Fact]
        public void DuplicataApagar_posta_os_pagamentos()
        {
            var lancamento = new Pagar.Lancamento
            {
                DuplicatasAPagar = new List<Pagar.DuplicataAPagar>
                {
                    new Pagar.DuplicataAPagar { FilialCnpjCpf = "12345678000190", ClienteCnpjCpf = "98765432000110", DataDocumentoFiscal = Data, NumeroDuplicata = 1520, NumeroParcela = "1/2", DataPagamento = new DateTime(2024, 4, 4), ValorPago = 500.00m, TabelaContabil = 2 }
                }
            };

            new DuplicataApagarIntegracao(SynFixture.DadosErp(), TipoServico.IntegrarDuplicataApagar).Integrar(lancamento, Data);

            var recebido = Ultimo();
            Assert.Equal((int)TipoServico.IntegrarDuplicataApagar, recebido.GrupoLayout);
            // One P line per payment. The fields between ValorPago and TabelaContabil are unset
            // numbers, written as 0 and 0,00.
            Assert.Equal(new[] { "P;12345678000190;98765432000110;05/03/2024;1520;1/2;04/04/2024;500,00;0;0;0;0,00;2" }, recebido.Linhas);
        }

        [Fact]
        public void DuplicataAreceber_posta_os_recebimentos_e_guarda_uma_copia_local()
        {
            var dataRecebimento = new DateTime(2024, 7, 9);
            // Copies from earlier runs match this day's file name pattern and would break the
            // single-file check below, so they are removed first.
            foreach (var antigo in Directory.GetFiles(_syn.Pasta, "IntegracaoSyn_9-7-2024_*.txt"))
                File.Delete(antigo);
            var lancamento = new Receber.Lancamento
            {
                DuplicataAReceber = new List<Receber.DuplicataAReceber>
                {
                    new Receber.DuplicataAReceber { FilialCnpjCpf = "12345678000190", ClienteCnpjCpf = "98765432000110", DataDocumentoFiscal = Data, NumeroDuplicata = 1520, NumeroParcela = "1/2", DataRecebimento = dataRecebimento, ValorPago = 617.25m, ValorJuros = 1.5m, TabelaContabil = 1 },
                    new Receber.DuplicataAReceber { FilialCnpjCpf = "12345678000190", ClienteCnpjCpf = "98765432000110", DataDocumentoFiscal = Data, NumeroDuplicata = 1520, NumeroParcela = "2/2", DataRecebimento = dataRecebimento, ValorPago = 617.25m, TabelaContabil = 1 }
                }
            };

            // ApiSyn reads the day back from the dd/MM/yyyy text in the current culture, the
            // program's own (pt-BR).
            var cultura = CultureInfo.CurrentCulture;
            CultureInfo.CurrentCulture = new CultureInfo("pt-BR");
            try
            {
                // dataRecebimento, not Data, is passed as the documents date, and the copy's name
                // pattern uses that same day, month and year.
                new DuplicataAreceberIntegracao(SynFixture.DadosErp(), TipoServico.Duplicata_A_Receber).Integrar(lancamento, dataRecebimento);
            }
            finally
            {
                CultureInfo.CurrentCulture = cultura;
            }

            var recebido = Ultimo();
            // ValorJuros 1.5 prints as 1,5 on the first parcel; the second, with no interest set,
            // gets 0.
            Assert.Equal(new[]
            {
                "R;12345678000190;98765432000110;05/03/2024;1520;1/2;09/07/2024;617,25;0;1,5;0;0,00;1",
                "R;12345678000190;98765432000110;05/03/2024;1520;2/2;09/07/2024;617,25;0;0;0;0,00;1"
            }, recebido.Linhas);
            // Exactly one local copy must exist for this day, and it must hold the same lines that
            // were posted.
            var copia = Assert.Single(Directory.GetFiles(_syn.Pasta, "IntegracaoSyn_9-7-2024_*.txt"));
            Assert.Equal(recebido.Linhas, File.ReadAllLines(copia));
        }

        [Fact]
        public void Envio_sem_registros_e_recusado_pela_api()
        {
            var integracao = new DuplicataAreceberIntegracao(SynFixture.DadosErp(), TipoServico.Duplicata_A_Receber);

            // A request with no records is refused, and the refusal reaches the caller as
            // ApiRequisicaoExcecao carrying the message below.
            var erro = Assert.Throws<ApiRequisicaoExcecao>(() => integracao.Integrar(new Receber.Lancamento { DuplicataAReceber = new List<Receber.DuplicataAReceber>() }, Data));

            Assert.Contains("nenhum dado informado", erro.Message);
        }

        [Fact]
        public void Insercao_com_token_nao_emitido_falha_na_autorizacao()
        {
            // The request is built by hand, with the date as text and the lines ending in CRLF, so
            // ApiSyn.Inserir can be called directly.
            var dados = new DadosInsercao { CnpjCliente = "12345678000190", Versao = "2.00", GrupoLayout = 13, DataDocumentos = "05/03/2024", Dados = "R;1\r\n", CnpjsContabilidade = new List<string> { "11222333000144" } };

            var erro = Assert.Throws<ApiRequisicaoExcecao>(() => new ApiSyn().Inserir(dados, "token-que-ninguem-emitiu"));

            // The expected message is matched in full, not as a fragment.
            Assert.Equal("Falha na autorização com a Api.", erro.Message);
        }

        [Fact]
        public void Api_fora_do_ar_impede_criar_a_integracao()
        {
            // Port 0 lets the operating system pick a free port. Stopping the listener right away
            // leaves a loopback port with nothing listening, so connections to it are refused.
            var ouvinte = new TcpListener(IPAddress.Loopback, 0);
            ouvinte.Start();
            var porta = ((IPEndPoint)ouvinte.LocalEndpoint).Port;
            ouvinte.Stop();
            // UrlBase is set on the ApiSyn type, not on an instance, so later ApiSyn use in this
            // process sees this address until it is set again.
            ApiSyn.UrlBase = "http://127.0.0.1:" + porta + "/api/v2";

            // The constructor itself throws, so the API is checked when the integration is
            // created, before any Integrar call.
            Assert.Throws<ApiIndisponivelExcecao>(() => new PlanoContaIntegracao(SynFixture.DadosErp(), TipoServico.PlanoConta));
        }
    }
}
