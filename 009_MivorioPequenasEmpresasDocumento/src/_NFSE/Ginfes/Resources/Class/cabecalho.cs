using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class
{
	[System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440")]
	[System.SerializableAttribute()]
	[System.Diagnostics.DebuggerStepThroughAttribute()]
	[System.ComponentModel.DesignerCategoryAttribute("code")]
	[System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.ginfes.com.br/cabecalho_v03.xsd")]
	[System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.ginfes.com.br/cabecalho_v03.xsd", IsNullable = false)]
	public partial class cabecalho
	{
		private string versaoDadosField;

		private string versaoField;

		[System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "token")]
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

		[System.Xml.Serialization.XmlAttributeAttribute(DataType = "token")]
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
