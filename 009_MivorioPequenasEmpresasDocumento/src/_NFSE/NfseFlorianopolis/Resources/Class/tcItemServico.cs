namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseFlorianopolis.Resources.Class {
    using System.Xml.Serialization;

    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0")]
    public partial class tcItemServico {
        
        private int idCNAEField;
        
        private int codigoAtividadeField;
        
        private string descricaoServicoField;
        
        private int cSTField;
        
        private decimal aliquotaField;
        
        private decimal valorUnitarioField;
        
        private int quantidadeField;
        
        private decimal valorTotalField;
        
        public int IdCNAE {
            get {
                return this.idCNAEField;
            }
            set {
                this.idCNAEField = value;
            }
        }
        
        public int CodigoAtividade {
            get {
                return this.codigoAtividadeField;
            }
            set {
                this.codigoAtividadeField = value;
            }
        }
        
        public string DescricaoServico {
            get {
                return this.descricaoServicoField;
            }
            set {
                this.descricaoServicoField = value;
            }
        }
        
        public int CST {
            get {
                return this.cSTField;
            }
            set {
                this.cSTField = value;
            }
        }
        
        public decimal Aliquota {
            get {
                return this.aliquotaField;
            }
            set {
                this.aliquotaField = value;
            }
        }
        
        public decimal ValorUnitario {
            get {
                return this.valorUnitarioField;
            }
            set {
                this.valorUnitarioField = value;
            }
        }
        
        public int Quantidade {
            get {
                return this.quantidadeField;
            }
            set {
                this.quantidadeField = value;
            }
        }
        
        public decimal ValorTotal {
            get {
                return this.valorTotalField;
            }
            set {
                this.valorTotalField = value;
            }
        }
    }
}
