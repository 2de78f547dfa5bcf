// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class
{
    public partial class CancelarNfseEnvio
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcPedidoCancelamento Pedido { get; set; }
    }
    public partial class ConsultarLoteRpsRespostaListaNfse
    {
    }
    public partial class ConsultarNfseRpsEnvio
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
    }
    public partial class GerarNfseEnvio
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcDeclaracaoPrestacaoServico Rps { get; set; }
    }
    public enum ItemChoiceType
    {
        Cnpj,
        Cpf,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    [System.Xml.Serialization.XmlRoot("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#", IsNullable = false)]
    public partial class SignatureType
    {
        [System.Xml.Serialization.XmlAnyElement]
        public global::System.Xml.XmlElement[] Any { get; set; }
        [System.Xml.Serialization.XmlAnyAttribute]
        public global::System.Xml.XmlAttribute[] AnyAttr { get; set; }
    }
    public partial class tcCancelamentoNfse
    {
    }
    public partial class tcConfirmacaoCancelamento
    {
    }
    public partial class tcContato
    {
        public string Telefone { get; set; }
        public string Email { get; set; }
    }
    public partial class tcCpfCnpj
    {
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.ItemChoiceType ItemElementName { get; set; }
    }
    public partial class tcDadosServico
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcValoresDeclaracaoServico Valores { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tsItemListaServico ItemListaServico { get; set; }
        public int CodigoCnae { get; set; }
        public string CodigoTributacaoMunicipio { get; set; }
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
        public sbyte IssRetido { get; set; }
        public string CodigoPais { get; set; }
        public sbyte ExigibilidadeISS { get; set; }
        public int MunicipioIncidencia { get; set; }
        public sbyte? ResponsavelRetencao { get; set; }
        public bool ResponsavelRetencaoSpecified { get; set; }
    }
    public partial class tcDadosTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcEndereco Endereco { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcContato Contato { get; set; }
    }
    public partial class tcDeclaracaoPrestacaoServico
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcInfDeclaracaoPrestacaoServico InfDeclaracaoPrestacaoServico { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.SignatureType Signature { get; set; }
    }
    public partial class tcDeclaracaoPrestacaoServicoInfDeclaracaoPrestacaoServico
    {
    }
    public partial class tcEndereco
    {
        public string Endereco { get; set; }
        public string Numero { get; set; }
        public string Complemento { get; set; }
        public string Bairro { get; set; }
        public int CodigoMunicipio { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tsUf Uf { get; set; }
        public string Cep { get; set; }
        public string CodigoPais { get; set; }
    }
    public partial class tcIdentificacaoNfse
    {
        public string Numero { get; set; }
        public string InscricaoMunicipal { get; set; }
        public int CodigoMunicipio { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    public partial class tcIdentificacaoPrestador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    public partial class tcIdentificacaoRps
    {
        public string Numero { get; set; }
        public string Serie { get; set; }
        public sbyte Tipo { get; set; }
    }
    public partial class tcIdentificacaoTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    public partial class tcInfDeclaracaoPrestacaoServico
    {
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcInfRps Rps { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcDadosServico Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcDadosTomador Tomador { get; set; }
        public sbyte RegimeEspecialTributacao { get; set; }
        public sbyte OptanteSimplesNacional { get; set; }
        public global::System.DateTime Competencia { get; set; }
        public int IncentivoFiscal { get; set; }
    }
    public partial class tcInfPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcIdentificacaoNfse IdentificacaoNfse { get; set; }
        public int CodigoCancelamento { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    public partial class tcInfRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        public global::System.DateTime DataEmissao { get; set; }
        public sbyte Status { get; set; }
    }
    public partial class tcPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.tcInfPedidoCancelamento InfPedidoCancelamento { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.SignatureType Signature { get; set; }
    }
    public partial class tcValoresDeclaracaoServico
    {
        public decimal ValorServicos { get; set; }
        public decimal ValorPis { get; set; }
        public decimal ValorCofins { get; set; }
        public decimal ValorInss { get; set; }
        public decimal ValorIr { get; set; }
        public decimal ValorCsll { get; set; }
        public decimal ValorIss { get; set; }
        public decimal Aliquota { get; set; }
        public decimal DescontoIncondicionado { get; set; }
    }
    public enum tsItemListaServico
    {
        [System.Xml.Serialization.XmlEnum("01.01")]
        Item0101,
        [System.Xml.Serialization.XmlEnum("01.02")]
        Item0102,
        [System.Xml.Serialization.XmlEnum("01.03")]
        Item0103,
        [System.Xml.Serialization.XmlEnum("01.04")]
        Item0104,
        [System.Xml.Serialization.XmlEnum("01.05")]
        Item0105,
        [System.Xml.Serialization.XmlEnum("01.06")]
        Item0106,
        [System.Xml.Serialization.XmlEnum("01.07")]
        Item0107,
        [System.Xml.Serialization.XmlEnum("01.08")]
        Item0108,
        [System.Xml.Serialization.XmlEnum("01.09")]
        Item0109,
        [System.Xml.Serialization.XmlEnum("02.01")]
        Item0201,
        [System.Xml.Serialization.XmlEnum("03.02")]
        Item0302,
        [System.Xml.Serialization.XmlEnum("03.03")]
        Item0303,
        [System.Xml.Serialization.XmlEnum("03.04")]
        Item0304,
        [System.Xml.Serialization.XmlEnum("03.05")]
        Item0305,
        [System.Xml.Serialization.XmlEnum("04.01")]
        Item0401,
        [System.Xml.Serialization.XmlEnum("04.02")]
        Item0402,
        [System.Xml.Serialization.XmlEnum("04.03")]
        Item0403,
        [System.Xml.Serialization.XmlEnum("04.04")]
        Item0404,
        [System.Xml.Serialization.XmlEnum("04.05")]
        Item0405,
        [System.Xml.Serialization.XmlEnum("04.06")]
        Item0406,
        [System.Xml.Serialization.XmlEnum("04.07")]
        Item0407,
        [System.Xml.Serialization.XmlEnum("04.08")]
        Item0408,
        [System.Xml.Serialization.XmlEnum("04.09")]
        Item0409,
        [System.Xml.Serialization.XmlEnum("04.10")]
        Item0410,
        [System.Xml.Serialization.XmlEnum("04.11")]
        Item0411,
        [System.Xml.Serialization.XmlEnum("04.12")]
        Item0412,
        [System.Xml.Serialization.XmlEnum("04.13")]
        Item0413,
        [System.Xml.Serialization.XmlEnum("04.14")]
        Item0414,
        [System.Xml.Serialization.XmlEnum("04.15")]
        Item0415,
        [System.Xml.Serialization.XmlEnum("04.16")]
        Item0416,
        [System.Xml.Serialization.XmlEnum("04.17")]
        Item0417,
        [System.Xml.Serialization.XmlEnum("04.18")]
        Item0418,
        [System.Xml.Serialization.XmlEnum("04.19")]
        Item0419,
        [System.Xml.Serialization.XmlEnum("04.20")]
        Item0420,
        [System.Xml.Serialization.XmlEnum("04.21")]
        Item0421,
        [System.Xml.Serialization.XmlEnum("04.22")]
        Item0422,
        [System.Xml.Serialization.XmlEnum("04.23")]
        Item0423,
        [System.Xml.Serialization.XmlEnum("05.01")]
        Item0501,
        [System.Xml.Serialization.XmlEnum("05.02")]
        Item0502,
        [System.Xml.Serialization.XmlEnum("05.03")]
        Item0503,
        [System.Xml.Serialization.XmlEnum("05.04")]
        Item0504,
        [System.Xml.Serialization.XmlEnum("05.05")]
        Item0505,
        [System.Xml.Serialization.XmlEnum("05.06")]
        Item0506,
        [System.Xml.Serialization.XmlEnum("05.07")]
        Item0507,
        [System.Xml.Serialization.XmlEnum("05.08")]
        Item0508,
        [System.Xml.Serialization.XmlEnum("05.09")]
        Item0509,
        [System.Xml.Serialization.XmlEnum("06.01")]
        Item0601,
        [System.Xml.Serialization.XmlEnum("06.02")]
        Item0602,
        [System.Xml.Serialization.XmlEnum("06.03")]
        Item0603,
        [System.Xml.Serialization.XmlEnum("06.04")]
        Item0604,
        [System.Xml.Serialization.XmlEnum("06.05")]
        Item0605,
        [System.Xml.Serialization.XmlEnum("06.06")]
        Item0606,
        [System.Xml.Serialization.XmlEnum("07.01")]
        Item0701,
        [System.Xml.Serialization.XmlEnum("07.02")]
        Item0702,
        [System.Xml.Serialization.XmlEnum("07.03")]
        Item0703,
        [System.Xml.Serialization.XmlEnum("07.04")]
        Item0704,
        [System.Xml.Serialization.XmlEnum("07.05")]
        Item0705,
        [System.Xml.Serialization.XmlEnum("07.06")]
        Item0706,
        [System.Xml.Serialization.XmlEnum("07.07")]
        Item0707,
        [System.Xml.Serialization.XmlEnum("07.08")]
        Item0708,
        [System.Xml.Serialization.XmlEnum("07.09")]
        Item0709,
        [System.Xml.Serialization.XmlEnum("07.10")]
        Item0710,
        [System.Xml.Serialization.XmlEnum("07.11")]
        Item0711,
        [System.Xml.Serialization.XmlEnum("07.12")]
        Item0712,
        [System.Xml.Serialization.XmlEnum("07.13")]
        Item0713,
        [System.Xml.Serialization.XmlEnum("07.16")]
        Item0716,
        [System.Xml.Serialization.XmlEnum("07.17")]
        Item0717,
        [System.Xml.Serialization.XmlEnum("07.18")]
        Item0718,
        [System.Xml.Serialization.XmlEnum("07.19")]
        Item0719,
        [System.Xml.Serialization.XmlEnum("07.20")]
        Item0720,
        [System.Xml.Serialization.XmlEnum("07.21")]
        Item0721,
        [System.Xml.Serialization.XmlEnum("07.22")]
        Item0722,
        [System.Xml.Serialization.XmlEnum("08.01")]
        Item0801,
        [System.Xml.Serialization.XmlEnum("08.02")]
        Item0802,
        [System.Xml.Serialization.XmlEnum("09.01")]
        Item0901,
        [System.Xml.Serialization.XmlEnum("09.02")]
        Item0902,
        [System.Xml.Serialization.XmlEnum("09.03")]
        Item0903,
        [System.Xml.Serialization.XmlEnum("10.01")]
        Item1001,
        [System.Xml.Serialization.XmlEnum("10.02")]
        Item1002,
        [System.Xml.Serialization.XmlEnum("10.03")]
        Item1003,
        [System.Xml.Serialization.XmlEnum("10.04")]
        Item1004,
        [System.Xml.Serialization.XmlEnum("10.05")]
        Item1005,
        [System.Xml.Serialization.XmlEnum("10.06")]
        Item1006,
        [System.Xml.Serialization.XmlEnum("10.07")]
        Item1007,
        [System.Xml.Serialization.XmlEnum("10.08")]
        Item1008,
        [System.Xml.Serialization.XmlEnum("10.09")]
        Item1009,
        [System.Xml.Serialization.XmlEnum("10.10")]
        Item1010,
        [System.Xml.Serialization.XmlEnum("11.01")]
        Item1101,
        [System.Xml.Serialization.XmlEnum("11.02")]
        Item1102,
        [System.Xml.Serialization.XmlEnum("11.03")]
        Item1103,
        [System.Xml.Serialization.XmlEnum("11.04")]
        Item1104,
        [System.Xml.Serialization.XmlEnum("11.05")]
        Item1105,
        [System.Xml.Serialization.XmlEnum("12.01")]
        Item1201,
        [System.Xml.Serialization.XmlEnum("12.02")]
        Item1202,
        [System.Xml.Serialization.XmlEnum("12.03")]
        Item1203,
        [System.Xml.Serialization.XmlEnum("12.04")]
        Item1204,
        [System.Xml.Serialization.XmlEnum("12.05")]
        Item1205,
        [System.Xml.Serialization.XmlEnum("12.06")]
        Item1206,
        [System.Xml.Serialization.XmlEnum("12.07")]
        Item1207,
        [System.Xml.Serialization.XmlEnum("12.08")]
        Item1208,
        [System.Xml.Serialization.XmlEnum("12.09")]
        Item1209,
        [System.Xml.Serialization.XmlEnum("12.10")]
        Item1210,
        [System.Xml.Serialization.XmlEnum("12.11")]
        Item1211,
        [System.Xml.Serialization.XmlEnum("12.12")]
        Item1212,
        [System.Xml.Serialization.XmlEnum("12.13")]
        Item1213,
        [System.Xml.Serialization.XmlEnum("12.14")]
        Item1214,
        [System.Xml.Serialization.XmlEnum("12.15")]
        Item1215,
        [System.Xml.Serialization.XmlEnum("12.16")]
        Item1216,
        [System.Xml.Serialization.XmlEnum("12.17")]
        Item1217,
        [System.Xml.Serialization.XmlEnum("13.02")]
        Item1302,
        [System.Xml.Serialization.XmlEnum("13.03")]
        Item1303,
        [System.Xml.Serialization.XmlEnum("13.04")]
        Item1304,
        [System.Xml.Serialization.XmlEnum("13.05")]
        Item1305,
        [System.Xml.Serialization.XmlEnum("14.01")]
        Item1401,
        [System.Xml.Serialization.XmlEnum("14.02")]
        Item1402,
        [System.Xml.Serialization.XmlEnum("14.03")]
        Item1403,
        [System.Xml.Serialization.XmlEnum("14.04")]
        Item1404,
        [System.Xml.Serialization.XmlEnum("14.05")]
        Item1405,
        [System.Xml.Serialization.XmlEnum("14.06")]
        Item1406,
        [System.Xml.Serialization.XmlEnum("14.07")]
        Item1407,
        [System.Xml.Serialization.XmlEnum("14.08")]
        Item1408,
        [System.Xml.Serialization.XmlEnum("14.09")]
        Item1409,
        [System.Xml.Serialization.XmlEnum("14.10")]
        Item1410,
        [System.Xml.Serialization.XmlEnum("14.11")]
        Item1411,
        [System.Xml.Serialization.XmlEnum("14.12")]
        Item1412,
        [System.Xml.Serialization.XmlEnum("14.13")]
        Item1413,
        [System.Xml.Serialization.XmlEnum("14.14")]
        Item1414,
        [System.Xml.Serialization.XmlEnum("15.01")]
        Item1501,
        [System.Xml.Serialization.XmlEnum("15.02")]
        Item1502,
        [System.Xml.Serialization.XmlEnum("15.03")]
        Item1503,
        [System.Xml.Serialization.XmlEnum("15.04")]
        Item1504,
        [System.Xml.Serialization.XmlEnum("15.05")]
        Item1505,
        [System.Xml.Serialization.XmlEnum("15.06")]
        Item1506,
        [System.Xml.Serialization.XmlEnum("15.07")]
        Item1507,
        [System.Xml.Serialization.XmlEnum("15.08")]
        Item1508,
        [System.Xml.Serialization.XmlEnum("15.09")]
        Item1509,
        [System.Xml.Serialization.XmlEnum("15.10")]
        Item1510,
        [System.Xml.Serialization.XmlEnum("15.11")]
        Item1511,
        [System.Xml.Serialization.XmlEnum("15.12")]
        Item1512,
        [System.Xml.Serialization.XmlEnum("15.13")]
        Item1513,
        [System.Xml.Serialization.XmlEnum("15.14")]
        Item1514,
        [System.Xml.Serialization.XmlEnum("15.15")]
        Item1515,
        [System.Xml.Serialization.XmlEnum("15.16")]
        Item1516,
        [System.Xml.Serialization.XmlEnum("15.17")]
        Item1517,
        [System.Xml.Serialization.XmlEnum("15.18")]
        Item1518,
        [System.Xml.Serialization.XmlEnum("16.01")]
        Item1601,
        [System.Xml.Serialization.XmlEnum("16.02")]
        Item1602,
        [System.Xml.Serialization.XmlEnum("17.01")]
        Item1701,
        [System.Xml.Serialization.XmlEnum("17.02")]
        Item1702,
        [System.Xml.Serialization.XmlEnum("17.03")]
        Item1703,
        [System.Xml.Serialization.XmlEnum("17.04")]
        Item1704,
        [System.Xml.Serialization.XmlEnum("17.05")]
        Item1705,
        [System.Xml.Serialization.XmlEnum("17.06")]
        Item1706,
        [System.Xml.Serialization.XmlEnum("17.08")]
        Item1708,
        [System.Xml.Serialization.XmlEnum("17.09")]
        Item1709,
        [System.Xml.Serialization.XmlEnum("17.10")]
        Item1710,
        [System.Xml.Serialization.XmlEnum("17.11")]
        Item1711,
        [System.Xml.Serialization.XmlEnum("17.12")]
        Item1712,
        [System.Xml.Serialization.XmlEnum("17.13")]
        Item1713,
        [System.Xml.Serialization.XmlEnum("17.14")]
        Item1714,
        [System.Xml.Serialization.XmlEnum("17.15")]
        Item1715,
        [System.Xml.Serialization.XmlEnum("17.16")]
        Item1716,
        [System.Xml.Serialization.XmlEnum("17.17")]
        Item1717,
        [System.Xml.Serialization.XmlEnum("17.18")]
        Item1718,
        [System.Xml.Serialization.XmlEnum("17.19")]
        Item1719,
        [System.Xml.Serialization.XmlEnum("17.20")]
        Item1720,
        [System.Xml.Serialization.XmlEnum("17.21")]
        Item1721,
        [System.Xml.Serialization.XmlEnum("17.22")]
        Item1722,
        [System.Xml.Serialization.XmlEnum("17.23")]
        Item1723,
        [System.Xml.Serialization.XmlEnum("17.24")]
        Item1724,
        [System.Xml.Serialization.XmlEnum("17.25")]
        Item1725,
        [System.Xml.Serialization.XmlEnum("18.01")]
        Item1801,
        [System.Xml.Serialization.XmlEnum("19.01")]
        Item1901,
        [System.Xml.Serialization.XmlEnum("20.01")]
        Item2001,
        [System.Xml.Serialization.XmlEnum("20.02")]
        Item2002,
        [System.Xml.Serialization.XmlEnum("20.03")]
        Item2003,
        [System.Xml.Serialization.XmlEnum("21.01")]
        Item2101,
        [System.Xml.Serialization.XmlEnum("22.01")]
        Item2201,
        [System.Xml.Serialization.XmlEnum("23.01")]
        Item2301,
        [System.Xml.Serialization.XmlEnum("24.01")]
        Item2401,
        [System.Xml.Serialization.XmlEnum("25.01")]
        Item2501,
        [System.Xml.Serialization.XmlEnum("25.02")]
        Item2502,
        [System.Xml.Serialization.XmlEnum("25.03")]
        Item2503,
        [System.Xml.Serialization.XmlEnum("25.04")]
        Item2504,
        [System.Xml.Serialization.XmlEnum("25.05")]
        Item2505,
        [System.Xml.Serialization.XmlEnum("26.01")]
        Item2601,
        [System.Xml.Serialization.XmlEnum("27.01")]
        Item2701,
        [System.Xml.Serialization.XmlEnum("28.01")]
        Item2801,
        [System.Xml.Serialization.XmlEnum("29.01")]
        Item2901,
        [System.Xml.Serialization.XmlEnum("30.01")]
        Item3001,
        [System.Xml.Serialization.XmlEnum("31.01")]
        Item3101,
        [System.Xml.Serialization.XmlEnum("32.01")]
        Item3201,
        [System.Xml.Serialization.XmlEnum("33.01")]
        Item3301,
        [System.Xml.Serialization.XmlEnum("34.01")]
        Item3401,
        [System.Xml.Serialization.XmlEnum("35.01")]
        Item3501,
        [System.Xml.Serialization.XmlEnum("36.01")]
        Item3601,
        [System.Xml.Serialization.XmlEnum("37.01")]
        Item3701,
        [System.Xml.Serialization.XmlEnum("38.01")]
        Item3801,
        [System.Xml.Serialization.XmlEnum("39.01")]
        Item3901,
        [System.Xml.Serialization.XmlEnum("40.01")]
        Item4001,
    }
    public enum tsUf
    {
        AC,
        AL,
        AM,
        AP,
        BA,
        CE,
        DF,
        ES,
        GO,
        MA,
        MG,
        MS,
        MT,
        PA,
        PB,
        PE,
        PI,
        PR,
        RJ,
        RN,
        RO,
        RR,
        RS,
        SC,
        SE,
        SP,
        TO,
    }
}
