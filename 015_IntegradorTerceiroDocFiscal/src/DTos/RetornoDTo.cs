using IntegradorTerceiroDocFiscal.Entidades.Enums;

namespace IntegradorTerceiroDocFiscal.DTos
{
	/// <summary>
	/// Every request method returns this. Dados is typed object and its runtime shape depends on
	/// the method called, so callers must cast or re-serialize it. Sucesso and StatusRetorno are
	/// set independently of each other here.
	/// </summary>
	public class RetornoDTo
	{
		/// <summary>
		/// - Descrição: booleano que informa se o a chamado do método foi concluído com sucesso<br />
		/// - Valores: {true ou false}
		/// </summary>
		public bool Sucesso { get; set; }

		/// <summary>
		/// - Descrição: objeto com o retorno dos dados da emissão no formato serializado em JSON. Esse objeto será populado com os respectivos dados de acordo com o método, conforme indicado na seção acima <br />
		/// - Valores: Abaixo são detalhados os retornos esperados por método <br />
		/// - Empresa
		///  &nbsp; &nbsp; [ConsultarEmpresa,CadastrarEmpresa e AlterarEmpresa]: Array com a lista de empresas existentes no acesso <br />
		/// </summary>
		public object Dados { get; set; }

		/// <summary>
		/// - Descrição: campo opcional que retorna uma mensagem proveniente da aplicação: Mensagem de sucesso ou erro <br />
		/// - Valores: string com o texto de resposta para o método invocado
		/// </summary>
		public string Mensagem { get; set; }

		/// <summary>
		/// - Descrição: status do retorno da chamada do método
		/// </summary>
		public StatusRetornoEnum StatusRetorno { get; set; }
	}
}
