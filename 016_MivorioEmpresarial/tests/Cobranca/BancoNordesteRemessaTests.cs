/*
 * Builds one bank slip with every field the CNAB 400 remittance reads and formats it through its
 * own bank. It then generates the remittance and checks fixed positions of the three 400-character
 * lines: header, detail and trailer. The Substring offsets are zero-based, so Substring(17, 16)
 * covers layout positions 18 to 33.
 */
using System;
using System.Collections.Generic;
using nMivorio.ServicosBancarios.Cobranca;
using nMivorio.ServicosBancarios.Cobranca.Dominio;
using Xunit;

namespace MivorioEmpresarial.Tests.Cobranca
{
    public class BancoNordesteRemessaTests
    {
        [Fact]
        public void RemessaDeUmBoletoTemHeaderDetalheETrailerDoLayoutCnab400()
        {
            var boleto = Boleto.CriarBoleto("004",
                Cedente.CriarCedente("1", "Empresa Teste Ltda", "12.345.678/0001-95",
                    Endereco.CriarEndereco("", "Rua A", "10", " - ", "Centro", "Fortaleza", "CE", "60000-000"),
                    ContaBancaria.CriarContaBancaria("123", "4", "98765", "3")),
                Sacado.CriarSacado("José Cliente", "123.456.789-09",
                    Endereco.CriarEndereco("", "Av. Brasil", "200", "B - Sala 3", "Aldeota", "Fortaleza", "CE", "60100-100")),
                CarteiraCobranca.ValidarCarteira("004", 1));
            boleto.Aceite = "N";
            boleto.CodigoLancamento = "4567";
            boleto.NumeroParcela = 2;
            boleto.NossoNumero = "123";
            boleto.NumeroDocumento = "NF100";
            boleto.DataProcessamento = new DateTime(2024, 3, 1);
            boleto.DataVencimento = new DateTime(2024, 3, 31);
            boleto.ValorBoleto = 1500.50m;
            boleto.PercentualJurosMora = 3m;
            boleto.PercentualMulta = 2m;
            boleto.Especie = EspecieDocumento.CriarEspecieDocumento("004", 1);
            boleto.CodigoComando = 1;
            boleto.Protestar = true;
            boleto.QtdDiasProtesto = 5;
            boleto.InstrucoesDoBoleto.Add(CodigoInstrucao.InstrucaoPadronizada.CriarInstrucao("004", 7));
            boleto.SacadoBoleto.NomeAvalista = "Avalista";
            boleto.SacadoBoleto.CpfCnpjAvalista = "11.222.333/0001-81";
            boleto.BancoBoleto.FormatarBoleto(boleto);

            var linhas = boleto.BancoBoleto.GerarRemessaCnab400(new List<Boleto> { Boleto.CriarBoleto(boleto) });

            // One header, one detail for the single slip, and one trailer.
            Assert.Equal(3, linhas.Count);
            Assert.All(linhas, l => Assert.Equal(400, l.Length));
            string header = linhas[0], detalhe = linhas[1], trailer = linhas[2];
            // Agency 123 padded to 0123, then two zeros, then account 98765 padded to 0098765,
            // then account digit 3; the detail repeats this block at offset 17.
            Assert.Equal("01REMESSA01COBRANCA       01230000987653", header.Substring(0, 40));
            Assert.Equal("EMPRESA TESTE LTDA", header.Substring(46, 30).Trim());
            Assert.Equal("004B.DO NORDESTE", header.Substring(76, 16));
            // The last six characters of each line are its sequence number: 000001 here, 000002 on
            // the detail and 000003 on the trailer.
            Assert.Equal("000001", header.Substring(394));

            Assert.Equal("1", detalhe.Substring(0, 1));
            Assert.Equal("0123" + "00" + "0098765" + "3" + "02", detalhe.Substring(17, 16));
            Assert.Equal("CR00045670000002", detalhe.Substring(37, 25).Trim());
            Assert.Equal("00001236", detalhe.Substring(62, 8)); // 7-digit our-number + modulo-11 digit
            // The amount 1500.50 appears in cents as 13 digits, 0000000150050.
            Assert.Equal("101NF100     310324" + "0000000150050" + "004", detalhe.Substring(107, 35));
            Assert.Equal("01N0103240700" + "0000000000150", detalhe.Substring(147, 26)); // 1500.50 * 3% / 30 = 1.50 a day
            // The CPF loses its punctuation and is padded to 14 digits, and the payer's name is
            // upper-cased and loses its accent.
            Assert.Equal("01" + "00012345678909" + "JOSE CLIENTE", detalhe.Substring(218, 28));
            Assert.Equal("AV. BRASIL 200 B - SALA 3", detalhe.Substring(274, 40).Trim());
            // Neighbourhood padded to 12 characters, postal code without the hyphen, city padded
            // to 15, then state.
            Assert.Equal("ALDEOTA     60100100FORTALEZA      CE", detalhe.Substring(314, 37));
            // The guarantor's name and CNPJ digits share one 40-character field.
            Assert.Equal("AVALISTA" + new string(' ', 13) + " CNPJ11222333000181", detalhe.Substring(351, 40));
            Assert.Equal("050000002", detalhe.Substring(391));

            Assert.Equal("9", trailer.Substring(0, 1));
            Assert.Equal("000003", trailer.Substring(394));
        }
    }
}
