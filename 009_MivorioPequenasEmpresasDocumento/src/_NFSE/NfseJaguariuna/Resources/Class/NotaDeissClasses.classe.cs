using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJaguariuna.Resources.Class
{
    [Serializable]
    [GeneratedCode("xsd", "4.0.30319.33440")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [XmlType(AnonymousType = true)]
    public class nfeNotafiscalDadostomador
    {
        private nfeNotafiscalDadostomadorTipodoc tipodocField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public nfeNotafiscalDadostomadorTipodoc tipodoc
        {
            get
            {
                return tipodocField;
            }
            set
            {
                tipodocField = value;
            }
        }

        private string documentoField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string documento
        {
            get
            {
                return documentoField;
            }
            set
            {
                documentoField = value;
            }
        }

        private string ieField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ie
        {
            get
            {
                return ieField;
            }
            set
            {
                ieField = value;
            }
        }

        private string nometomadorField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string nometomador
        {
            get
            {
                return nometomadorField;
            }
            set
            {
                nometomadorField = value;
            }
        }

        private string paisField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string pais
        {
            get
            {
                return paisField;
            }
            set
            {
                paisField = value;
            }
        }

        private string logradouroField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string logradouro
        {
            get
            {
                return logradouroField;
            }
            set
            {
                logradouroField = value;
            }
        }

        private string numeroField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string numero
        {
            get
            {
                return numeroField;
            }
            set
            {
                numeroField = value;
            }
        }

        private string complementoField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string complemento
        {
            get
            {
                return complementoField;
            }
            set
            {
                complementoField = value;
            }
        }

        private string bairroField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string bairro
        {
            get
            {
                return bairroField;
            }
            set
            {
                bairroField = value;
            }
        }

        private string ufField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string uf
        {
            get
            {
                return ufField;
            }
            set
            {
                ufField = value;
            }
        }

        private string cidadeField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string cidade
        {
            get
            {
                return cidadeField;
            }
            set
            {
                cidadeField = value;
            }
        }

        private string cepField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string cep
        {
            get
            {
                return cepField;
            }
            set
            {
                cepField = value;
            }
        }

        private string emailField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string email
        {
            get
            {
                return emailField;
            }
            set
            {
                emailField = value;
            }
        }
    }

    [Serializable]
    [GeneratedCode("xsd", "4.0.30319.33440")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [XmlType(AnonymousType = true)]
    public class nfeNotafiscalDadosservico
    {
        private string paisField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string pais
        {
            get
            {
                return paisField;
            }
            set
            {
                paisField = value;
            }
        }

        private string logradouroField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string logradouro
        {
            get
            {
                return logradouroField;
            }
            set
            {
                logradouroField = value;
            }
        }

        private string numeroField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string numero
        {
            get
            {
                return numeroField;
            }
            set
            {
                numeroField = value;
            }
        }

        private string complementoField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string complemento
        {
            get
            {
                return complementoField;
            }
            set
            {
                complementoField = value;
            }
        }

        private string bairroField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string bairro
        {
            get
            {
                return bairroField;
            }
            set
            {
                bairroField = value;
            }
        }

        private string ufField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string uf
        {
            get
            {
                return ufField;
            }
            set
            {
                ufField = value;
            }
        }

        private string cidadeField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string cidade
        {
            get
            {
                return cidadeField;
            }
            set
            {
                cidadeField = value;
            }
        }

        private string cepField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string cep
        {
            get
            {
                return cepField;
            }
            set
            {
                cepField = value;
            }
        }
    }

    [Serializable]
    [GeneratedCode("xsd", "4.0.30319.33440")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [XmlType(AnonymousType = true)]
    public class nfeNotafiscalDetalheservico
    {
        private nfeNotafiscalDetalheservicoItem itemField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public nfeNotafiscalDetalheservicoItem item
        {
            get
            {
                return itemField;
            }
            set
            {
                itemField = value;
            }
        }

        private decimal descontoIncondicionalField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal descontoIncondicional
        {
            get
            {
                return descontoIncondicionalField;
            }
            set
            {
                descontoIncondicionalField = value;
            }
        }

        private decimal inssField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal inss
        {
            get
            {
                return inssField;
            }
            set
            {
                inssField = value;
            }
        }

        private decimal irField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal ir
        {
            get
            {
                return irField;
            }
            set
            {
                irField = value;
            }
        }

        private decimal csllField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal csll
        {
            get
            {
                return csllField;
            }
            set
            {
                csllField = value;
            }
        }

        private decimal cofinsField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal cofins
        {
            get
            {
                return cofinsField;
            }
            set
            {
                cofinsField = value;
            }
        }

        private decimal pispasepField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal pispasep
        {
            get
            {
                return pispasepField;
            }
            set
            {
                pispasepField = value;
            }
        }

        private decimal deducaoMaterialField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal deducaoMaterial
        {
            get
            {
                return deducaoMaterialField;
            }
            set
            {
                deducaoMaterialField = value;
            }
        }

        private nfeNotafiscalDetalheservicoIssretido issretidoField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public nfeNotafiscalDetalheservicoIssretido issretido
        {
            get
            {
                return issretidoField;
            }
            set
            {
                issretidoField = value;
            }
        }

        private string obsField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string obs
        {
            get
            {
                return obsField;
            }
            set
            {
                obsField = value;
            }
        }
    }

    [Serializable]
    [GeneratedCode("xsd", "4.0.30319.33440")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [XmlType(AnonymousType = true)]
    public class nfeNotafiscalDetalheservicoItem
    {
        private string descricaoField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string descricao
        {
            get
            {
                return descricaoField;
            }
            set
            {
                descricaoField = value;
            }
        }

        private decimal valorField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal valor
        {
            get
            {
                return valorField;
            }
            set
            {
                valorField = value;
            }
        }

        private string codigoField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string codigo
        {
            get
            {
                return codigoField;
            }
            set
            {
                codigoField = value;
            }
        }

        private decimal aliquotaField;

        private bool aliquotaFieldSpecified;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal aliquota
        {
            get
            {
                return aliquotaField;
            }
            set
            {
                aliquotaField = value;
            }
        }

        [XmlIgnore]
        public bool aliquotaSpecified
        {
            get
            {
                return aliquotaFieldSpecified;
            }
            set
            {
                aliquotaFieldSpecified = value;
            }
        }
    }
}
