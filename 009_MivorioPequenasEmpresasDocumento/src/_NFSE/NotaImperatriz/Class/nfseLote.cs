// Nota: o tipo gerado pode ser renomeado ao usar a saída da ferramenta Colar como Estruturas de Classe XML.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaImperatriz.Class
{
/// <remarks/>
[System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.7.3081.0")]
[System.SerializableAttribute()]
[System.Diagnostics.DebuggerStepThroughAttribute()]
[System.ComponentModel.DesignerCategoryAttribute("code")]
[System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://www.ctaconsult.com/nfse")]
[System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.ctaconsult.com/nfse", IsNullable=false)]
public class nfseLote {
    
    private string codigoMunicipioField;

    private string dtEmissaoField;

    private TBoolean notaIntermediadaField;

    private autenticacao autenticacaoField;

    private prestador prestadorField;

    private tomador tomadorField;

    private intermediador intermediadorField;

    private atividadeExecutada atividadeExecutadaField;

    private deducoes deducoesField;

    private detalhamentoNota detalhamentoNotaField;

    /// <remarks/>
    public string codigoMunicipio {
        get {
            return this.codigoMunicipioField;
        }
        set {
            this.codigoMunicipioField = value;
        }
    }

    /// <remarks/>
    public string dtEmissao {
        get {
            return this.dtEmissaoField;
        }
        set {
            this.dtEmissaoField = value;
        }
    }

    /// <remarks/>
    public TBoolean notaIntermediada {
        get {
            return this.notaIntermediadaField;
        }
        set {
            this.notaIntermediadaField = value;
        }
    }

    /// <remarks/>
    public autenticacao autenticacao {
        get {
            return this.autenticacaoField;
        }
        set {
            this.autenticacaoField = value;
        }
    }

    /// <remarks/>
    public prestador prestador {
        get {
            return this.prestadorField;
        }
        set {
            this.prestadorField = value;
        }
    }

    /// <remarks/>
    public tomador tomador {
        get {
            return this.tomadorField;
        }
        set {
            this.tomadorField = value;
        }
    }

    /// <remarks/>
    public intermediador intermediador {
        get {
            return this.intermediadorField;
        }
        set {
            this.intermediadorField = value;
        }
    }

    /// <remarks/>
    public atividadeExecutada atividadeExecutada {
        get {
            return this.atividadeExecutadaField;
        }
        set {
            this.atividadeExecutadaField = value;
        }
    }

    /// <remarks/>
    public deducoes deducoes {
        get {
            return this.deducoesField;
        }
        set {
            this.deducoesField = value;
        }
    }

    /// <remarks/>
    public detalhamentoNota detalhamentoNota {
        get {
            return this.detalhamentoNotaField;
        }
        set {
            this.detalhamentoNotaField = value;
        }
    }
}
}
