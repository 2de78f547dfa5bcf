namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseFlorianopolis.Resources.Class {
    using System.Xml.Serialization;


    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0")]
    [System.Xml.Serialization.XmlRootAttribute("InfRequisicao", Namespace="http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0", IsNullable=false)]
    public partial class tcInfRequisicao {
        
        private decimal versaoField;
        
        private int tipoSistemaField;
        
        private string identificacaoField;
        
        private tcInformacaoAEDF aEDFField;
        
        private string codigoVerificacaoField;
        
        private System.DateTime dataEmissaoField;
        
        private int numeroSerieRequisicaoField;

        private bool numeroSerieRequisicaoFieldSpecified;
        
        private int numeroSerieSubstField;

        private bool numeroSerieSubstFieldSpecified;
        
        private int cFPSField;
        
        private int statusRequisicaoField;

        private bool statusRequisicaoFieldSpecified;
        
        private tcDadosServico dadosServicoField;
        
        private tcDadosPrestador prestadorField;
        
        private tcDadosTomador tomadorField;
        
        private string idField;
        
        public decimal Versao {
            get {
                return this.versaoField;
            }
            set {
                this.versaoField = value;
            }
        }
        
        public int TipoSistema {
            get {
                return this.tipoSistemaField;
            }
            set {
                this.tipoSistemaField = value;
            }
        }

        public string Identificacao {
            get {
                return this.identificacaoField;
            }
            set {
                this.identificacaoField = value;
            }
        }
        
        public tcInformacaoAEDF AEDF {
            get {
                return this.aEDFField;
            }
            set {
                this.aEDFField = value;
            }
        }
        
        public string CodigoVerificacao {
            get {
                return this.codigoVerificacaoField;
            }
            set {
                this.codigoVerificacaoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime DataEmissao {
            get {
                return this.dataEmissaoField;
            }
            set {
                this.dataEmissaoField = value;
            }
        }
        
        public int NumeroSerieRequisicao {
            get {
                return this.numeroSerieRequisicaoField;
            }
            set {
                this.numeroSerieRequisicaoField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool NumeroSerieRequisicaoSpecified {
            get {
                return this.numeroSerieRequisicaoFieldSpecified;
            }
            set {
                this.numeroSerieRequisicaoFieldSpecified = value;
            }
        }
        
        public int NumeroSerieSubst {
            get {
                return this.numeroSerieSubstField;
            }
            set {
                this.numeroSerieSubstField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool NumeroSerieSubstSpecified {
            get {
                return this.numeroSerieSubstFieldSpecified;
            }
            set {
                this.numeroSerieSubstFieldSpecified = value;
            }
        }
        
        public int CFPS {
            get {
                return this.cFPSField;
            }
            set {
                this.cFPSField = value;
            }
        }
        
        public int StatusRequisicao {
            get {
                return this.statusRequisicaoField;
            }
            set {
                this.statusRequisicaoField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool StatusRequisicaoSpecified {
            get {
                return this.statusRequisicaoFieldSpecified;
            }
            set {
                this.statusRequisicaoFieldSpecified = value;
            }
        }
        
        public tcDadosServico DadosServico {
            get {
                return this.dadosServicoField;
            }
            set {
                this.dadosServicoField = value;
            }
        }
        
        public tcDadosPrestador Prestador {
            get {
                return this.prestadorField;
            }
            set {
                this.prestadorField = value;
            }
        }
        
        public tcDadosTomador Tomador {
            get {
                return this.tomadorField;
            }
            set {
                this.tomadorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
    }
}
