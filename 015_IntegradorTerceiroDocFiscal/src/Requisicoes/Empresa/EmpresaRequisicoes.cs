using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa;
using IntegradorTerceiroDocFiscal.Entidades.Interfaces;
using IntegradorTerceiroDocFiscal.Enums;
using System.Runtime.InteropServices;

namespace IntegradorTerceiroDocFiscal.Requisicoes.Empresa
{
	/// <summary>
	/// COM-visible under ProgId "Metodos". With ClassInterfaceType.None, members are reached only
	/// through IMetodosEmpresa.
	/// </summary>
	[ComVisible(true)]
	[ProgId("Metodos")]
	[ClassInterface(ClassInterfaceType.None)]
	public class EmpresaRequisicoes : RequisicaoBase, IMetodosEmpresa
	{
		public EmpresaRequisicoes(AmbienteEnum ambiente, string apiKey = "API_KEY_PLACEHOLDER") : base(ambiente, apiKey) { }

		/// <summary>
		/// Método responsável por listar as empresas cadastradas no acesso.
		/// </summary>
		public RetornoDTo ConsultarEmpresas()
		{
			return _restService.Get("empresa");
		}


		/// <summary>
		/// Método responsável por consultar os dados cadastrais da empresa especificada no CNPJ.
		/// </summary>
		public RetornoDTo ConsultarEmpresa(string cnpj)
		{
			// cnpj is concatenated as given. A null or empty cnpj turns this into "empresa/",
			// which differs from the listing route only by the trailing slash.
			return _restService.Get("empresa/" + cnpj);
		}


		/// <summary>
		/// Método responsável por cadastrar os dados da empresa a qual será utilizada para a emissão das notas. <br />
		/// <br />
		/// Para efetuar o cadastro da empresa, 'cadastroEmpresa' é obrigatório (EmpresaDTo.cs). <br />
		/// <br />
		/// Caso a informação não seja preenchida, será retornado uma descriçaõ do erro na aba 'RetornoDTo.Mensagem'. Erros retornados podem ser comparados com a tabela no link postado abaixo do parâmetro 'cadastroEmpresa' <br />
		/// <br />
		/// </summary>
		/// <param name="cadastroEmpresa">Informações de cadastro da empresa.(OBRIGATÓRIO) <br /> (https://app.tecnoperformance.com.br/suporte/base-de-conhecimento/codigos-utilizados-na-api-tecnospeed)</param>
		/// <returns>RetornoDTo</returns>
		public RetornoDTo CadastrarEmpresa(EmpresaDTo cadastroEmpresa)
		{
			return _restService.Post("empresa", cadastroEmpresa);
		}


		/// <summary>
		/// ### Método responsável por alterar uma empresa no ambiente de Homologação/Produção.<br />
		/// 
		/// ### |!| CORPO DA REQUISIÇÃO REFERENTE A CLASSE 'EmpresaDTo' - CAMPOS PERMITIDOS PARA ALTERAÇÃO<br />
		/// - TelefoneComercial<br />
		/// - RazaoSocial<br />
		/// - NomeFantasia<br />
		/// - CodigoRais<br />
		/// - RegimeTributario<br />
		/// - SimplesNacional<br />
		/// - Distrito<br />
		/// - Cnae<br />
		/// - Aliquota<br />
		/// - Endereco (Classe: { "cep" , "logradouro", "numero", "complemento", "bairro", "codigoCidade", "estado", "tipoLogradouro" })<br />
		/// - Produtos (Para o método alterar somente o serviço será considerado) <br />
		/// *OBS: Essa classe serve para os dois processos seja inclusão ou alteração
		/// </summary>
		public RetornoDTo AlterarEmpresa(EmpresaDTo cadastroEmpresa)
		{
			// The target route is built from cadastroEmpresa.CpfCnpj, so that field must be set on
			// the object. The same object is the body, so a null cadastroEmpresa throws
			// NullReferenceException before any request.
			return _restService.Patch("empresa/" + cadastroEmpresa.CpfCnpj, cadastroEmpresa);
		}

		/// <summary>
		/// Método responsável por cadastrar o logotipo da nota na empresa.<br />
		/// <br />
		/// 
		/// ### Observação: <br />
		/// - Não é possível carregar mais que um logotipo, toda vez que um novo logotipo for enviado, o anterior será removido
		/// </summary>
		public RetornoDTo CadastrarLogotipo(LogotipoDadosDTo logotipo)
		{
			// The route's cnpj is read from logotipo.cnpj, so the DTO names its own target
			// company. A null logotipo throws NullReferenceException before any request.
			return _restService.Post("empresa/" + logotipo.cnpj + "/logotipo", logotipo);
		}

		/// <summary>
		/// Método responsável por remover o logotipo da nota na empresa.
		/// Será passado na consulta o campo 'cnpj da empresa'.
		/// </summary>
		public RetornoDTo DeletarLogotipo(string cnpj)
		{
			// Takes the cnpj directly because this request has no body to carry it.
			return _restService.Delete("empresa/" + cnpj + "/logotipo");
		}

		/// <summary>
		/// Método responsável por cadastrar um novo webhook para a empesa selecionada.<br />
		/// 
		/// Para executar uma alteração no webhook cadastrado anteriormente, primeiro será necessário excluir o webhook. Após excluir, pode ser feito o novo cadastro com as alterações que se fizerem necessárias.<br />
		///
		/// 
		/// ### |!| CORPO DA REQUISIÇÃO REFERENTE A CLASSE 'WebhookEmpresa' - CAMPOS PERMITIDOS PARA ALTERAÇÃO<br />
		/// - url<br />
		/// - headers (objeto com propriedades para enviar nos headers da requisição. Por ex: Authorization Basic e notificationType <br />
		/// &nbsp; &nbsp; &nbsp; {"Authorization": "Basic authorization:","notificationType": "NFSeCanceled"} <br />
		/// - tokenInfo para webhook do tipo Token (WebhookToken) contém os dados dos campos tokenName e region <br />
		/// Como mudar o status do registro? <br />
		/// - Quando ocorre um erro no envio? 400, 500, TIMEOUT <br />
		/// - O recurso permite retentativa? (padrão é sim) <br />
		/// - É necessário validar o certificado SSL? (padrão é não) <br />
		/// - É necessário gerar no log as informações do webhook? (padrão é não) <br />
		/// - O que deve ser feito quando ocorrer algum erro para essa empresa <br />
		/// - &nbsp;&nbsp; Parar o processamento dos novos eventos <br />
		/// - &nbsp;&nbsp; Continuar enviando os próximos eventos (padrão) <br />
		/// - Tipos de notificação para ouvir o evento (webhook trabalha no padrão de uma vez um tipo de notificação) <br />
		/// - &nbsp;&nbsp; NFSE <br />
		/// - &nbsp;&nbsp; NFE <br />
		/// - &nbsp;&nbsp; NFCE <br />
		/// - Espera máxima que o endpoint de destino tem para responder uma requisição. Caso a requisição não obtenha resposta durante esse período, será considerata uma falha (padrão é informações do cadastro) <br />
		/// *OBS: Essa classe serve para os dois processos seja inclusão ou alteração
		/// </summary>
		/// <returns>RetornoDTo</returns>
		public RetornoDTo CadastrarWebHook(WebhookEmpresa webhook, string cnpj)
		{
			// The company is chosen only by the cnpj in the route; nothing in the webhook body
			// selects it.
			return _restService.Post("empresa/" + cnpj + "/webhook", webhook);
		}

		/// <summary>
		/// Método responsável por consultar os webhooks cadastrados no acesso da empresa.
		/// A consulta do webhook será realizado pelo CNPJ. 
		/// </summary>
		public RetornoDTo ConsultarWebHook(string cnpj)
		{
			// Read-only lookup keyed by the same route segment that CadastrarWebHook and
			// RemoverWebHook use.
			return _restService.Get("empresa/" + cnpj + "/webhook");
		}


		/// <summary>
		/// Método responsável por alterar o webhook cadastrado na empresa.<br />
		/// 
		/// ### |!| CORPO DA REQUISIÇÃO REFERENTE A CLASSE 'WebhookEmpresa' - CAMPOS PERMITIDOS PARA ALTERAÇÃO<br />
		/// - url<br />
		/// - headers (objeto com propriedades para enviar nos headers da requisição. Por ex: Authorization Basic e notificationType <br />
		/// &nbsp; &nbsp; &nbsp; {"Authorization": "Basic authorization:","notificationType": "NFSeCanceled"} <br />
		/// - tokenInfo para webhook do tipo Token (WebhookToken) contém os dados dos campos tokenName e region <br />
		/// Como mudar o status do registro? <br />
		/// - Quando ocorre um erro no envio? 400, 500, TIMEOUT <br />
		/// - O recurso permite retentativa? (padrão é sim) <br />
		/// - É necessário validar o certificado SSL? (padrão é não) <br />
		/// - É necessário gerar no log as informações do webhook? (padrão é não) <br />
		/// - O que deve ser feito quando ocorrer algum erro para essa empresa <br />
		/// - &nbsp;&nbsp; Parar o processamento dos novos eventos <br />
		/// - &nbsp;&nbsp; Continuar enviando os próximos eventos (padrão) <br />
		/// - Tipos de notificação para ouvir o evento (webhook trabalha no padrão de uma vez um tipo de notificação) <br />
		/// - &nbsp;&nbsp; NFSE <br />
		/// - &nbsp;&nbsp; NFE <br />
		/// - &nbsp;&nbsp; NFCE <br />
		/// - Espera máxima que o endpoint de destino tem para responder uma requisição. Caso a requisição não obtenha resposta durante esse período, será considerata uma falha (padrão é informações do cadastro) <br />
		/// *OBS: Essa classe serve para os dois processos seja inclusão ou alteração
		/// </summary>
		public RetornoDTo AlterarWebHook(WebhookEmpresa webhook, string cnpj)
		{
			// Sends the whole WebhookEmpresa with PUT, while AlterarEmpresa uses PATCH for company
			// data.
			return _restService.Put("empresa/" + cnpj + "/webhook?", webhook);
		}

		/// <summary>
		/// Método responsável por remover o webhook cadastrado na empresa.
		/// </summary>
		public RetornoDTo RemoverWebHook(string cnpj)
		{
			// No body is sent. The registration notes make removal the step before registering a
			// changed webhook.
			return _restService.Delete("empresa/" + cnpj + "/webhook");
		}

		/// <summary>
		/// Método responsável por testar a requisição da chamada do webhook.
		/// O método verifica se a URL esta acessível e se a requisição retorna 200.
		/// </summary>
		public RetornoDTo TestarWebHook(string cnpj)
		{
			// Targets the verify sub-route under the company's webhook with no body. The outcome
			// comes back in the returned RetornoDTo.
			return _restService.Get("empresa/" + cnpj + "/webhook/verify");
		}
	}
}
