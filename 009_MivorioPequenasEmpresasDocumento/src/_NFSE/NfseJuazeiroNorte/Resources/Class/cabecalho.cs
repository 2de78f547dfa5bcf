using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class
{
     [GeneratedCodeAttribute("xsd", "4.0.30319.33440")]
     [SerializableAttribute()]
     [DebuggerStepThroughAttribute()]
     [DesignerCategoryAttribute("code")]
     [XmlTypeAttribute(AnonymousType = true, Namespace = "http://ws.speedgov.com.br/cabecalho_v1.xsd")]
     [XmlRootAttribute(Namespace = "http://ws.speedgov.com.br/cabecalho_v1.xsd", IsNullable = false)]
     public class cabecalho
     {
          private string versaoDadosField;

          private string versaoField;

          [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "token")]
          public string versaoDados
          {
               get
               {
                    return this.versaoDadosField;
               }
               set
               {
                    this.versaoDadosField = value;
               }
          }

          [XmlAttributeAttribute(DataType = "token")]
          public string versao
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
