namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseFlorianopolis.Resources.Class {
    using System.Xml.Serialization;

    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0")]
    public partial class tcDadosServico {
        
        private tcItemServico[] itemServicoField;
        
        private decimal baseCalculoField;
        
        private decimal valorISSQNField;
        
        private decimal baseCalculoSubstituicaoField;

        private bool baseCalculoSubstituicaoFieldSpecified;
        
        private decimal valorISSQNSubstituicaoField;

        private bool valorISSQNSubstituicaoFieldSpecified;
        
        private decimal valorTotalServicosField;
        
        private string dadosAdicionaisField;
        
        [System.Xml.Serialization.XmlElementAttribute("ItemServico")]
        public tcItemServico[] ItemServico {
            get {
                return this.itemServicoField;
            }
            set {
                this.itemServicoField = value;
            }
        }
        
        public decimal BaseCalculo {
            get {
                return this.baseCalculoField;
            }
            set {
                this.baseCalculoField = value;
            }
        }
        
        public decimal ValorISSQN {
            get {
                return this.valorISSQNField;
            }
            set {
                this.valorISSQNField = value;
            }
        }
        
        public decimal BaseCalculoSubstituicao {
            get {
                return this.baseCalculoSubstituicaoField;
            }
            set {
                this.baseCalculoSubstituicaoField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool BaseCalculoSubstituicaoSpecified {
            get {
                return this.baseCalculoSubstituicaoFieldSpecified;
            }
            set {
                this.baseCalculoSubstituicaoFieldSpecified = value;
            }
        }
        
        public decimal ValorISSQNSubstituicao {
            get {
                return this.valorISSQNSubstituicaoField;
            }
            set {
                this.valorISSQNSubstituicaoField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool ValorISSQNSubstituicaoSpecified {
            get {
                return this.valorISSQNSubstituicaoFieldSpecified;
            }
            set {
                this.valorISSQNSubstituicaoFieldSpecified = value;
            }
        }
        
        public decimal ValorTotalServicos {
            get {
                return this.valorTotalServicosField;
            }
            set {
                this.valorTotalServicosField = value;
            }
        }
        
        public string DadosAdicionais {
            get {
                return this.dadosAdicionaisField;
            }
            set {
                this.dadosAdicionaisField = value;
            }
        }
    }
}
