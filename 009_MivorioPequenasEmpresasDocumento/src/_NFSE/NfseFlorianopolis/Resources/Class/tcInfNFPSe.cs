namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseFlorianopolis.Resources.Class {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0")]
    [System.Xml.Serialization.XmlRootAttribute("InfNFPSe", Namespace="http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0", IsNullable=false)]
    public partial class tcInfNFPSe {
        
        private decimal versaoField;
        
        private int tipoSistemaField;
        
        private string identificacaoField;
        
        private tcInformacaoAEDF aEDFField;
        
        private string codigoVerificacaoField;
        
        private int numeroSerieField;
        
        private int numeroSerieSubstField;
        
        private bool numeroSerieSubstFieldSpecified;
        
        private System.DateTime dataEmissaoField;
        
        private System.DateTime dataProcessamentoField;
        
        private System.DateTime dataCancelamentoField;
        
        private bool dataCancelamentoFieldSpecified;
        
        private string motivoCancelamentoField;
        
        private int cFPSField;
        
        private string codigoCampanhaField;
        
        private int statusNFPSeField;
        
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
        
        public int NumeroSerie {
            get {
                return this.numeroSerieField;
            }
            set {
                this.numeroSerieField = value;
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
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime DataEmissao {
            get {
                return this.dataEmissaoField;
            }
            set {
                this.dataEmissaoField = value;
            }
        }
        
        public System.DateTime DataProcessamento {
            get {
                return this.dataProcessamentoField;
            }
            set {
                this.dataProcessamentoField = value;
            }
        }
        
        public System.DateTime DataCancelamento {
            get {
                return this.dataCancelamentoField;
            }
            set {
                this.dataCancelamentoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool DataCancelamentoSpecified {
            get {
                return this.dataCancelamentoFieldSpecified;
            }
            set {
                this.dataCancelamentoFieldSpecified = value;
            }
        }
        
        public string MotivoCancelamento {
            get {
                return this.motivoCancelamentoField;
            }
            set {
                this.motivoCancelamentoField = value;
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
        
        public string CodigoCampanha {
            get {
                return this.codigoCampanhaField;
            }
            set {
                this.codigoCampanhaField = value;
            }
        }
        
        public int StatusNFPSe {
            get {
                return this.statusNFPSeField;
            }
            set {
                this.statusNFPSeField = value;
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
