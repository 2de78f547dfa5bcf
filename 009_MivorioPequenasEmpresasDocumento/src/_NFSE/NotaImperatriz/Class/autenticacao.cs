// Nota: o tipo gerado pode ser renomeado ao usar a saída da ferramenta Colar como Estruturas de Classe XML.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaImperatriz.Class
{

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.7.3081.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.ctaconsult.com/nfse")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.ctaconsult.com/nfse", IsNullable = false)]
    public class autenticacao
    {

        private string tokenField;

        /// <remarks/>
        public string token
        {
            get
            {
                return this.tokenField;
            }
            set
            {
                this.tokenField = value;
            }
        }
    }

}
