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
public class cancelamentoNfseLote {
    
    private string codigoMunicipioField;

    private string dtEmissaoField;

    private autenticacao autenticacaoField;

    private long numeroNotaField;

    private string chaveSegurancaField;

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
    public autenticacao autenticacao {
        get {
            return this.autenticacaoField;
        }
        set {
            this.autenticacaoField = value;
        }
    }

    /// <remarks/>
    public long numeroNota {
        get {
            return this.numeroNotaField;
        }
        set {
            this.numeroNotaField = value;
        }
    }

    /// <remarks/>
    public string chaveSeguranca {
        get {
            return this.chaveSegurancaField;
        }
        set {
            this.chaveSegurancaField = value;
        }
    }
}
}
