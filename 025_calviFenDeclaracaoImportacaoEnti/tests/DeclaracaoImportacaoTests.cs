/*
 * Tests for the static DI reader, which parses the government XML into a declaration with its
 * additions, their items and taxes, and a supplier built from the first addition. The Xml helper
 * produces a two-addition sample in which only the supplier's state and number change, so the
 * supplier fallback cases can reuse it. A second, minimal XML checks that every item is linked to
 * its addition.
 */
using System;
using Xunit;
using LeitorDI = calviFen.DeclaracaoImportacao.Services.DeclaracaoImportacao;

namespace calviFenDeclaracaoImportacaoEnti.Tests
{
    public class DeclaracaoImportacaoTests
    {
        // A DI as the government system exports it: dates as yyyyMMdd, amounts as digits with implied
        // decimals (2 for money and rates, 5 for weights and quantities, 7 for unit values), line breaks
        // in descriptions escaped twice.
        static string Xml(string fornecedorEstado, string fornecedorNumero) => $@"<?xml version=""1.0"" encoding=""UTF-8""?>
<ListaDeclaracoes>
  <declaracaoImportacao>
    <numeroDI>2412345678</numeroDI>
    <dataRegistro>20240315</dataRegistro>
    <dataDesembaraco>20240318</dataDesembaraco>
    <importadorNome>IMPORTADORA EXEMPLO LTDA</importadorNome>
    <importadorEnderecoUf>SC</importadorEnderecoUf>
    <cargaPesoBruto>000000012345678</cargaPesoBruto>
    <freteTotalReais>000000152050</freteTotalReais>
    <seguroTotalReais>000000001099</seguroTotalReais>
    <localDescargaTotalReais>000002500000</localDescargaTotalReais>
    <totalAdicoes>2</totalAdicoes>
    <viaTransporteNomeTransportador>NAVEGACAO OCEANICA</viaTransporteNomeTransportador>
    <icms>
      <valorTotalIcms>000000045000</valorTotalIcms>
    </icms>
    <adicao>
      <numeroAdicao>001</numeroAdicao>
      <dadosMercadoriaCodigoNcm>84713012</dadosMercadoriaCodigoNcm>
      <dadosMercadoriaPesoLiquido>000000001050000</dadosMercadoriaPesoLiquido>
      <fornecedorNome>SHENZHEN PARTS CO</fornecedorNome>
      <fornecedorLogradouro>NANSHAN ROAD</fornecedorLogradouro>
      <fornecedorNumero>{fornecedorNumero}</fornecedorNumero>
      <fornecedorComplemento>BLOCK B</fornecedorComplemento>
      <fornecedorCidade>SHENZHEN</fornecedorCidade>
      <fornecedorEstado>{fornecedorEstado}</fornecedorEstado>
      <paisAquisicaoMercadoriaCodigo>160</paisAquisicaoMercadoriaCodigo>
      <paisAquisicaoMercadoriaNome>CHINA, REPUBLICA POPULAR</paisAquisicaoMercadoriaNome>
      <iiBaseCalculo>000001500000</iiBaseCalculo>
      <iiAliquotaAdValorem>01600</iiAliquotaAdValorem>
      <iiAliquotaValorRecolher>000000240000</iiAliquotaValorRecolher>
      <ipiAliquotaAdValorem>00975</ipiAliquotaAdValorem>
      <ipiAliquotaValorRecolher>000000169650</ipiAliquotaValorRecolher>
      <pisPasepAliquotaAdValorem>00210</pisPasepAliquotaAdValorem>
      <cofinsAliquotaAdValorem>00965</cofinsAliquotaAdValorem>
      <cofinsAliquotaValorRecolher>000000144750</cofinsAliquotaValorRecolher>
      <mercadoria>
        <descricaoMercadoria>NOTEBOOK 14 POLEGADAS&amp;#xD;-&amp;gt; MODELO X</descricaoMercadoria>
        <numeroSequencialItem>01</numeroSequencialItem>
        <quantidade>00000000250000</quantidade>
        <unidadeMedida>UNIDADE   </unidadeMedida>
        <valorUnitario>00000012000000000</valorUnitario>
      </mercadoria>
      <mercadoria>
        <descricaoMercadoria>CARREGADOR</descricaoMercadoria>
        <numeroSequencialItem>02</numeroSequencialItem>
        <quantidade>00000000300000</quantidade>
        <unidadeMedida>PECA</unidadeMedida>
        <valorUnitario>00000001500000000</valorUnitario>
      </mercadoria>
    </adicao>
    <adicao>
      <numeroAdicao>002</numeroAdicao>
      <dadosMercadoriaCodigoNcm>85044010</dadosMercadoriaCodigoNcm>
      <dadosMercadoriaPesoLiquido>000000000200000</dadosMercadoriaPesoLiquido>
      <fornecedorNome>OUTRO FORNECEDOR</fornecedorNome>
      <paisAquisicaoMercadoriaCodigo>249</paisAquisicaoMercadoriaCodigo>
      <paisAquisicaoMercadoriaNome>ESTADOS UNIDOS</paisAquisicaoMercadoriaNome>
      <iiBaseCalculo>000000500000</iiBaseCalculo>
      <iiAliquotaValorRecolher>000000000000</iiAliquotaValorRecolher>
    </adicao>
  </declaracaoImportacao>
</ListaDeclaracoes>";

        /// <summary>
        /// Worked conversions: cargaPesoBruto 000000012345678 with 5 decimals gives 123.45678,
        /// freteTotalReais 000000152050 gives 1520.50 and iiAliquotaAdValorem 01600 gives 16.00.
        /// The notebook has 2.50000 units at 1200.0000000, a total of 3000. The charger is 3 × 150
        /// = 450.
        /// </summary>
        [Fact]
        public void LerDeclaracaoImposto_LeAdicoesItensETributosEFornecedorDaPrimeiraAdicao()
        {
            // Numeric text such as "001" and "01" becomes the integer 1.
            var di = LeitorDI.LerDeclaracaoImposto(Xml("GUANGDONG", "1088"));

            Assert.Equal("2412345678", di.NumeroDI);
            Assert.Equal(new DateTime(2024, 3, 15), di.DataRegistro);
            Assert.Equal(new DateTime(2024, 3, 18), di.DataDesembaraco);
            Assert.Equal(123.45678m, di.CargaPesoBruto);
            Assert.Equal(1520.50m, di.FreteTotalReais);
            Assert.Equal(10.99m, di.SeguroTotalReais);
            Assert.Equal(25000.00m, di.LocalDescargaTotalReais);

            Assert.Equal(2, di.Adicoes.Length);
            var primeira = di.Adicoes[0];
            Assert.Equal(1, primeira.NumeroAdicao);
            Assert.Equal("84713012", primeira.DadosMercadoriaCodigoNcm);
            Assert.Equal(10.5m, primeira.DadosMercadoriaPesoLiquido);
            Assert.Equal(15000.00m, primeira.IiBaseCalculo);
            Assert.Equal(16.00m, primeira.IiAliquotaAdValorem);
            Assert.Equal(2400.00m, primeira.IiAliquotaValorRecolher);
            Assert.Equal(9.75m, primeira.IpiAliquotaAdValorem);
            Assert.Equal(1696.50m, primeira.IpiAliquotaValorRecolher);
            Assert.Equal(2.10m, primeira.PisPasepAliquotaAdValorem);
            Assert.Equal(9.65m, primeira.CofinsAliquotaAdValorem);
            Assert.Equal(1447.50m, primeira.CofinsAliquotaValorRecolher);
            Assert.Equal(5000.00m, di.Adicoes[1].IiBaseCalculo);

            Assert.Equal(2, primeira.Mercadorias.Length);
            var notebook = primeira.Mercadorias[0];
            // The twice-escaped line break and the escaped arrow after it are removed, leaving
            // only the space that was already before MODELO.
            Assert.Equal("NOTEBOOK 14 POLEGADAS MODELO X", notebook.DescricaoMercadoria);
            Assert.Equal(1, notebook.NumeroSequencialItem);
            Assert.Equal(2.5m, notebook.Quantidade);
            // Trailing blanks are trimmed from the unit.
            Assert.Equal("UNIDADE", notebook.UnidadeMedida);
            Assert.Equal(1200.0m, notebook.ValorUnitario);
            Assert.Equal(3000.0m, notebook.ValorTotal);
            Assert.Equal(450.0m, primeira.Mercadorias[1].ValorTotal);
            // An addition with no mercadoria elements has Mercadorias null, not an empty array.
            Assert.Null(di.Adicoes[1].Mercadorias);

            // The supplier comes from the first addition, so the second one's OUTRO FORNECEDOR is
            // ignored.
            Assert.Equal("SHENZHEN PARTS CO", di.FornecedorNome);
            var fornecedor = di.Fornecedor;
            Assert.Equal("SHENZHEN PARTS CO", fornecedor.RazaoSocial);
            Assert.Equal("SHENZHEN PARTS CO", fornecedor.NomeFantasia);
            Assert.Equal("CHINA, REPUBLICA POPULAR", fornecedor.PaisNome);
            Assert.Equal(160, fornecedor.PaisBacen);
            Assert.Equal("GUANGDONG", fornecedor.Estado);
            Assert.Equal("SHENZHEN", fornecedor.Cidade);
            Assert.Equal(1088, fornecedor.Numero);
            Assert.Equal("BLOCK B", fornecedor.Complemento);
            Assert.Equal("NANSHAN ROAD", fornecedor.Endereco);
            // Neighbourhood, CNPJ, CEP and state registration are not in the XML, so they get
            // fixed placeholder values.
            Assert.Equal("N/I", fornecedor.Bairro);
            Assert.Equal("00.000.000/0000-00", fornecedor.Cnpj);
            Assert.Equal("00000-000", fornecedor.Cep);
            Assert.Equal("ISENTO", fornecedor.InscEstadual);
        }

        /// <summary>
        /// Each item carries its addition's number as a string without leading zeros ("001" becomes
        /// "1"). The third addition, with no NCM and no items, still parses.
        /// </summary>
        [Fact]
        public void LerDeclaracaoImposto_CadaItemLevaONumeroDaSuaAdicao()
        {
            var di = LeitorDI.LerDeclaracaoImposto(@"<ListaDeclaracoes><declaracaoImportacao>
  <adicao><numeroAdicao>001</numeroAdicao><dadosMercadoriaCodigoNcm>84713012</dadosMercadoriaCodigoNcm>
    <mercadoria><numeroSequencialItem>01</numeroSequencialItem></mercadoria>
    <mercadoria><numeroSequencialItem>02</numeroSequencialItem></mercadoria></adicao>
  <adicao><numeroAdicao>002</numeroAdicao><dadosMercadoriaCodigoNcm>85044010</dadosMercadoriaCodigoNcm>
    <mercadoria><numeroSequencialItem>01</numeroSequencialItem></mercadoria></adicao>
  <adicao><numeroAdicao>003</numeroAdicao></adicao>
</declaracaoImportacao></ListaDeclaracoes>");

            Assert.Equal(new[] { "1", "1" }, Array.ConvertAll(di.Adicoes[0].Mercadorias, m => m.NumeroAdicao));
            var item = di.Adicoes[1].Mercadorias[0];
            Assert.Equal("2", item.NumeroAdicao);
            // The product import finds an item's addition by this number, for the addition's NCM.
            Assert.Equal("85044010", Array.Find(di.Adicoes, ad => ad.NumeroAdicao.ToString() == item.NumeroAdicao).DadosMercadoriaCodigoNcm);
        }

        /// <summary>
        /// A blank state falls back to the country name, and a non-numeric street number such as
        /// "S/N" becomes 0.
        /// </summary>
        [Fact]
        public void LerDeclaracaoImposto_SemEstadoUsaPaisESemNumeroUsaZero()
        {
            var fornecedor = LeitorDI.LerDeclaracaoImposto(Xml("  ", "S/N")).Fornecedor;

            Assert.Equal("CHINA, REPUBLICA POPULAR", fornecedor.Estado);
            Assert.Equal(0, fornecedor.Numero);
        }
    }
}
