// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe
{
    public partial class tcDadosCancelaNota
    {
        /// <summary>
        /// Numeric here and in tcDadosPrestador, but a string in tcDescricaoRps, so the same value
        /// has to be supplied in both forms.
        /// </summary>
        public int ccm { get; set; }
        public string cnpj { get; set; }
        public string senha { get; set; }
        public int nota { get; set; }
        public string motivo { get; set; }
    }
    public partial class tcDadosNota
    {
    }
    public partial class tcDadosPrestador
    {
        public int ccm { get; set; }
        public string cnpj { get; set; }
        public string senha { get; set; }
        /// <summary>
        /// Rates and amounts in these types are strings, so the caller chooses the text that is
        /// sent, including the decimal separator.
        /// </summary>
        public string aliquota_simples { get; set; }
        public string idSisLegado { get; set; }
    }
    public partial class tcDescricaoRps
    {
        public string aliquota_simples { get; set; }
        public string ccm { get; set; }
        public string cnpj { get; set; }
        public string senha { get; set; }
        public int servico { get; set; }
        public string valor { get; set; }
        /// <summary>
        /// The @ prefix allows the C# keyword base as a property name; the serialized element is
        /// still named base.
        /// </summary>
        public string @base { get; set; }
        public string descricaoNF { get; set; }
        public string tipo_obra { get; set; }
        public string tomador_cnpj { get; set; }
        public string tomador_email { get; set; }
        public string tomador_ie { get; set; }
        public string tomador_im { get; set; }
        public string tomador_razao { get; set; }
        public string tomador_fantasia { get; set; }
        public string tomador_endereco { get; set; }
        public string tomador_numero { get; set; }
        public string tomador_complemento { get; set; }
        public string tomador_bairro { get; set; }
        public string tomador_CEP { get; set; }
        public string tomador_cod_cidade { get; set; }
        public string tomador_fone { get; set; }
        public string rps_num { get; set; }
        public string rps_serie { get; set; }
        /// <summary>
        /// The RPS date is split into day, month and year strings, while the emission date below
        /// uses three ints.
        /// </summary>
        public string rps_dia { get; set; }
        public string rps_mes { get; set; }
        public string rps_ano { get; set; }
        public int dia_emissao { get; set; }
        public int mes_emissao { get; set; }
        public int ano_emissao { get; set; }
        public string cofins { get; set; }
        public string inss { get; set; }
        public string retencao_iss { get; set; }
        public string pis { get; set; }
        public string csll { get; set; }
        public string irrf { get; set; }
        public string situacao { get; set; }
        public int tomador_tipo { get; set; }
    }
    public partial class tcEstruturaDescricaoErros
    {
        /// <summary>
        /// Serialized as an id attribute on the error element, with DescricaoErro as a child
        /// element.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string id { get; set; }
        public string DescricaoErro { get; set; }
    }
    public partial class tcRetornoNota
    {
        /// <summary>
        /// Holds XML markup as a plain string: the serializer escapes it on writing and returns the
        /// text on reading, not parsed child elements.
        /// </summary>
        public string xml { get; set; }
    }
}
