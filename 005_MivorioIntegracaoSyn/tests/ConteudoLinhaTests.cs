/*
 * Checks the text-line rules on real layout records. Each test calls Gerar, splits the line on the
 * default ';' and compares fields by position, so adding or moving a field in a layout shifts
 * these indices and fails the test.
 */
using System;
using System.Linq;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Xunit;
using Contabil = Mivorio.IntegracaoSyn.Entidades.Lancamentos.Contabil;
using Entrada = Mivorio.IntegracaoSyn.Entidades.Lancamentos.Entrada;
using NfceCfe = Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe;
using Pdv = Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv;

namespace MivorioIntegracaoSyn.Tests
{
    /// <summary>
    /// The rules of the line generator (Mivorio.GeradorArquivoTexto) that every layout rests on,
    /// through the layout records themselves.
    /// </summary>
    public class ConteudoLinhaTests
    {
        [Fact]
        public void Campos_seguem_o_Indice_ou_a_ordem_de_declaracao_e_so_os_marcados_entram()
        {
            var pessoa = IntegracoesTests.Fornecedor();
            var imposto = new ImpostoCfop
            {
                DescricaoCfop = "Venda",
                Natureza = 5102,
                TipoImposto = TipoImposto.Icms,
                ValorContabilImposto = 1500m,
                BaseCalculoImposto = 1500m,
                AliquotaImposto = 18m,
                AliquotaIcms = 12m,
                ValorImposto = 270m,
                CodigoNota = 7
            };
            var item = new Pdv.DetalhamentoCupom { Sequencia = 3, TipoEstoque = 4, IndicadorNaturezaFrete = 9 };

            var campos = item.Gerar().Split(';');

            Assert.Equal("A;Comercial Silva Ltda;2;98765432000110;;0;;Rua;das Flores;120;;Centro;SP;3550308;01001000;11;33334444;;0;;123456789;;;compras@silva.example;", pessoa.Gerar());
            // This passes the defaults explicitly. DescricaoCfop, AliquotaIcms and CodigoNota are
            // set but appear nowhere in the expected line. 1500m prints as 1500 because a decimal
            // without a fixed precision keeps its own scale.
            Assert.Equal("D;5102;1;1500;1500;18;270;0;0", imposto.Gerar("", ";", null, null, true));
            // DetalhamentoCupom writes 42 fields, and the last one, index 41, holds
            // IndicadorNaturezaFrete.
            Assert.Equal(42, campos.Length);
            Assert.Equal(new[] { "H", "3" }, new[] { campos[0], campos[1] });
            Assert.Equal("4", campos[34]);
            Assert.Equal("0", campos[40]);
            Assert.Equal("9", campos[41]);
        }

        [Fact]
        public void Valores_nulos_datas_decimais_e_indicadores_tem_formato_fixo()
        {
            var retido = new ImpostoRetidoSaida { ValorInss = 12.5m, DataPrevIrrfIrpj = new DateTime(2024, 4, 20), AliquotaIRPJ = null };
            var federal = new ImpostoFederal { Quantidade = 1.5m, ValorPis = 0.1234567m, AliquotaPis = 1.65m };
            var entrada = new Entrada.DocumentoFiscal { DataEmissao = new DateTime(2024, 3, 5), ValorContabil = 2.665m, Cancelado = false, CodigoSituacaoDocumentoFiscal = TipoSituacaoDocumentoFiscal.NfeDenegada };

            var camposRetido = retido.Gerar().Split(';');
            var camposFederal = federal.Gerar().Split(';');
            var camposEntrada = entrada.Gerar().Split(';');

            // Scale kept without Precisao; an unset DateTime is DateTime.MinValue; null is empty.
            Assert.Equal(new[] { "K", "3", "0,00", "0,00", "12,5", "0,00", "0,00", "0,0000", "01/01/0001" }, camposRetido.Take(9));
            // AliquotaIRPJ was set to null, so its field holds the empty null text.
            Assert.Equal(new[] { "0,00", "", "0,00" }, camposRetido.Skip(9).Take(3));
            Assert.Equal("20/04/2024", camposRetido[19]);
            // Precisao pads and rounds half away from zero.
            Assert.Equal("1,500000", camposFederal[6]);
            Assert.Equal("1,65", camposFederal[8]);
            // 0.1234567 rounded to five places: the digits after 0,12345 are 67, so it rounds up
            // to 0,12346.
            Assert.Equal("0,12346", camposFederal[9]);
            // 2.665m to two places gives 2,67 because the midpoint rounds away from zero; rounding
            // to even would give 2,66.
            Assert.Equal(new[] { "", "", "05/03/2024", "2,67" }, camposEntrada.Skip(7).Take(4));
            // Enums as their numbers, booleans as 1/0.
            Assert.Equal("4", camposEntrada[32]);
            Assert.Equal("0", camposEntrada[33]);
        }

        [Fact]
        public void Vencimento_da_parcela_a_receber_sai_so_com_a_data()
        {
            var parcela = new NfceCfe.ParcelasDuplicatasReceber { NumeroParcela = "1", DataVencimento = new DateTime(2024, 3, 15), ValorParcela = 59.9m };

            Assert.Equal("15/03/2024", parcela.Gerar().Split(';')[4]);
        }

        [Fact]
        public void Texto_e_limpo_e_cortado_salvo_quando_ignora_o_formato()
        {
            // NaturezaLancamento keeps its spaces, so that field ignores text formatting.
            // CodigoCentroCusto becomes " 10;20 " when the line break turns into a space, then "
            // 1020 " when ';' is removed, then 1020 after the trim.
            var gerencial = new Contabil.DocumentoGerencial { NaturezaLancamento = " D ", CodigoCentroCusto = " 10;20\r\n", ValorLancamentoGerencial = 1m };
            var entrada = new Entrada.DocumentoFiscal { Complemento = new string('x', 100) + "yyy" };

            Assert.Equal("XX; D ;1020;1", gerencial.Gerar());
            // Complemento has 103 characters, and the expected text is its first 100, cut to the
            // field's width.
            Assert.Equal(new string('x', 100), entrada.Gerar().Split(';')[21]);
        }
    }
}
