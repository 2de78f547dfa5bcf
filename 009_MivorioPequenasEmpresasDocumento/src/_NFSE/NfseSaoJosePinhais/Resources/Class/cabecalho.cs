using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoJosePinhais.Resources.Class
{
    [GeneratedCode("xsd", "4.0.30319.33440")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [XmlType(AnonymousType = true, Namespace = "http://nfe.sjp.pr.gov.br/cabecalho_v03.xsd")]
    [XmlRoot(Namespace = "http://nfe.sjp.pr.gov.br/cabecalho_v03.xsd", IsNullable = false)]
    [Serializable]
    public class cabecalho
    {
        private string versaoDadosField;
        private string versaoField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "token")]
        public string versaoDados
        {
            get { return this.versaoDadosField; }
            set { this.versaoDadosField = value; }
        }

        [XmlAttribute(DataType = "token")]
        public string versao
        {
            get { return this.versaoField; }
            set { this.versaoField = value; }
        }
    }
}
