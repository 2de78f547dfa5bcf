// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseFlorianopolis.Resources.Class
{
    [System.Xml.Serialization.XmlType(Namespace = "http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0")]
    public partial class tcCodigoPostal
    {
        /// <summary>
        /// Declared as object, so the compiler does not check what is stored here; the serializer
        /// has to be able to handle the runtime type of whatever value is assigned.
        /// </summary>
        public object Item { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0")]
    public partial class tcDadosPrestador
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0")]
    public partial class tcDadosTomador
    {
        /// <summary>
        /// Left null, the serializer writes no IdentificacaoTomador element at all; set it to emit
        /// the nested DocIdTomador chain.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseFlorianopolis.Resources.Class.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseFlorianopolis.Resources.Class.tcEndereco Endereco { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseFlorianopolis.Resources.Class.tcContato Contato { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0")]
    public partial class tcDocIdTomador
    {
        /// <summary>
        /// Also object-typed, with no element-name mapping on this member, so the runtime type of
        /// the assigned value alone decides what can be written.
        /// </summary>
        public object Item { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0")]
    public partial class tcIdentificacaoTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseFlorianopolis.Resources.Class.tcDocIdTomador DocIdTomador { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0")]
    public partial class tcInformacaoAEDF
    {
        /// <summary>
        /// A null string makes the serializer leave out the AEDF element.
        /// </summary>
        public string AEDF { get; set; }
        /// <summary>
        /// An enum is a value type and is never null: left unset it holds 0, which is NORMAL, the
        /// first member.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseFlorianopolis.Resources.Class.tsTipoAedf TipoAedf { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0")]
    public partial class tcMunicipio
    {
        public object Item { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0")]
    public partial class tcProtocolo
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0")]
    public enum tsTipoAedf
    {
        /// <summary>
        /// With no XmlEnum attribute, the member name itself is the XML text, so renaming it
        /// changes what is written and read.
        /// </summary>
        NORMAL,
    }
}
