using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue.Resources.Class
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.agili.com.br/nfse.xsd")]
    public partial class tcDadosServico
    {

        private string discriminacaoField;

        private string itemLei116Field;

        private decimal quantidadeField;

        private decimal valorServicoField;

        private decimal valorDescontoField;

        private bool valorDescontoFieldSpecified;

        /// <remarks/>
        public string Discriminacao
        {
            get
            {
                return this.discriminacaoField;
            }
            set
            {
                this.discriminacaoField = value;
            }
        }

        /// <remarks/>
        public string ItemLei116
        {
            get
            {
                return this.itemLei116Field;
            }
            set
            {
                this.itemLei116Field = value;
            }
        }

        /// <remarks/>
        public decimal Quantidade
        {
            get
            {
                return this.quantidadeField;
            }
            set
            {
                this.quantidadeField = value;
            }
        }

        /// <remarks/>
        public decimal ValorServico
        {
            get
            {
                return this.valorServicoField;
            }
            set
            {
                this.valorServicoField = value;
            }
        }

        /// <remarks/>
        public decimal ValorDesconto
        {
            get
            {
                return this.valorDescontoField;
            }
            set
            {
                this.valorDescontoField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool ValorDescontoSpecified
        {
            get
            {
                return this.valorDescontoFieldSpecified;
            }
            set
            {
                this.valorDescontoFieldSpecified = value;
            }
        }
    }
}
