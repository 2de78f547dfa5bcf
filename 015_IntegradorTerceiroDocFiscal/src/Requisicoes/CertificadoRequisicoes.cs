using IntegradorTerceiroDocFiscal.ApiServices;
using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Certificado;
using IntegradorTerceiroDocFiscal.Entidades.Interfaces;
using IntegradorTerceiroDocFiscal.Enums;
using System.Runtime.InteropServices;

namespace IntegradorTerceiroDocFiscal.Requisicoes
{
	/// <summary>
	/// ProgId is the name COM callers create this by. With ClassInterfaceType.None, members are
	/// reachable only through IMetodosCertificado.
	/// </summary>
	[ProgId("MetodosCertificado")]
	[ClassInterface(ClassInterfaceType.None)]
	public class CertificadoRequisicoes : RequisicaoBase, IMetodosCertificado
	{
		/// <summary>
		/// The environment and key go to RequisicaoBase, which builds the RestService that every
		/// call in this class uses.
		/// </summary>
		public CertificadoRequisicoes(AmbienteEnum ambiente, string apiKey = "API_KEY_PLACEHOLDER") : base(ambiente, apiKey) { }
		
		/// <summary>
		/// Método responsável por consultar o certificado cadastrado na empresa. Não é possivel retornar a senha do certificado, apenas o dados de validade.
		/// </summary>
		public RetornoDTo ConsultarCertificado()
		{
			return _restService.Get("certificado");
		}

		/// <summary>
		/// Método responsável por cadastrar o certificado na empresa. <br />
		/// <br />
		/// Para efetuar o cadastro do certificado, "cadastroCertificado" é obrigatório (CadastroCertificadoDTo.cs). <br />
		/// <br />
		/// Caso a informação não seja preenchida, será retornado uma descriçaõ do erro na aba 'RetornoDTo.Mensagem'. Erros retornados podem ser comparados com a tabela no link postado abaixo do parâmetro 'cadastroCertificado' <br />
		/// </summary>
		/// <param name="cadastroCertificado">Informações de cadastro do certificado.(OBRIGATÓRIO) <br /> (https://app.tecnoperformance.com.br/suporte/base-de-conhecimento/codigos-utilizados-na-api-tecnospeed)</param>
		public RetornoDTo CadastrarCertificado(CadastroCertificadoDTo cadastroCertificado)
		{
			// Sent as multipart form data with the certificate file attached.
			// cadastroCertificado.arquivo is read before any request is made, so a null
			// cadastroCertificado throws NullReferenceException.
			return _restService.Post("certificado", cadastroCertificado, "multipart/form-data", cadastroCertificado.arquivo);
		}

		/// <summary>
		/// Método responsável por consultar um certificado expecifico cadastrado na empresa. Não é possivel retornar a senha do certificado, apenas o dados de validade.
		/// </summary>
		/// <param name="idCertificado">Informe o campo 'Id'.</param>
		public RetornoDTo ConsultarCertificadoEspecifico(string idCertificado)
		{
			// idCertificado is appended to the route as given. A null or empty id leaves the route
			// as "certificado/".
			return _restService.Get("certificado/" + idCertificado);
		}

		/// <summary>
		/// Método responsável por alterar o certificado cadastrado na empresa.
		/// </summary>
		/// <param name="cadastroCertificado">Informações de cadastro do certificado.(OBRIGATÓRIO)</param>
		/// <param name="idCertificado">Informe o campo 'Id'.</param>
		public RetornoDTo AlterarCertificado(CadastroCertificadoDTo cadastroCertificado, string idCertificado)
		{
			// Same multipart shape as CadastrarCertificado, but sent with PUT to the id's route. A
			// null cadastroCertificado throws before any request.
			return _restService.Put("certificado/" + idCertificado, cadastroCertificado, "multipart/form-data", cadastroCertificado.arquivo);
		}

		/// <summary>
		/// Método responsável por deletar o certificado cadastrado na empresa.
		/// </summary>
		/// <param name="idCertificado">Informe o campo 'Id'.</param>
		public RetornoDTo DeletarCertificado(string idCertificado)
		{
			return _restService.Delete("certificado/" + idCertificado);
		}
	}
}
