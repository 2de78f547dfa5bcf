using System.Xml;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaBlu.Resources.Class
{
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true, Namespace = "http://nfse.blumenau.sc.gov.br")]
    public class RetornoInformacoesLoteCabecalho
    {

        private bool sucessoField;

        private tpInformacoesLote informacoesLoteField;

        private long versaoField;

        public RetornoInformacoesLoteCabecalho()
        {
            this.versaoField = ((long)(1));
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool Sucesso
        {
            get
            {
                return this.sucessoField;
            }
            set
            {
                this.sucessoField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public tpInformacoesLote InformacoesLote
        {
            get
            {
                return this.informacoesLoteField;
            }
            set
            {
                this.informacoesLoteField = value;
            }
        }

        [System.Xml.Serialization.XmlAttributeAttribute()]
        public long Versao
        {
            get
            {
                return this.versaoField;
            }
            set
            {
                this.versaoField = value;
            }
        }
    }
}
