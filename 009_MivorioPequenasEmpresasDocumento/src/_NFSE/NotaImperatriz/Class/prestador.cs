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
    public class prestador
    {

        private TTipoPessoa tipoPessoaField;

        private string cpfField;

        private string cnpjField;

        private string inscricaoMunicipalField;

        private string razaoSocialField;

        private endereco enderecoField;

        private string emailField;

        private string telefoneDddField;

        private string telefoneNumeroField;

        /// <remarks/>
        public TTipoPessoa tipoPessoa
        {
            get
            {
                return this.tipoPessoaField;
            }
            set
            {
                this.tipoPessoaField = value;
            }
        }

        /// <remarks/>
        public string cpf
        {
            get
            {
                return this.cpfField;
            }
            set
            {
                this.cpfField = value;
            }
        }

        /// <remarks/>
        public string cnpj
        {
            get
            {
                return this.cnpjField;
            }
            set
            {
                this.cnpjField = value;
            }
        }

        /// <remarks/>
        public string inscricaoMunicipal
        {
            get
            {
                return this.inscricaoMunicipalField;
            }
            set
            {
                this.inscricaoMunicipalField = value;
            }
        }

        /// <remarks/>
        public string razaoSocial
        {
            get
            {
                return this.razaoSocialField;
            }
            set
            {
                this.razaoSocialField = value;
            }
        }

        /// <remarks/>
        public endereco endereco
        {
            get
            {
                return this.enderecoField;
            }
            set
            {
                this.enderecoField = value;
            }
        }

        /// <remarks/>
        public string email
        {
            get
            {
                return this.emailField;
            }
            set
            {
                this.emailField = value;
            }
        }

        /// <remarks/>
        public string telefoneDdd
        {
            get
            {
                return this.telefoneDddField;
            }
            set
            {
                this.telefoneDddField = value;
            }
        }

        /// <remarks/>
        public string telefoneNumero
        {
            get
            {
                return this.telefoneNumeroField;
            }
            set
            {
                this.telefoneNumeroField = value;
            }
        }
    }

}
