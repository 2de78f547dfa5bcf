/*
 * Keeps company and user data in static properties, which callers set before calling the two
 * public methods, so every call shares one set of values. ValidarLicencaEmpresa looks up the
 * client key by federal registration, then creates or updates the client, activates it, binds a
 * license and returns the key. ValidarUsuario derives a Base64 key from that client key and the
 * product code, then either creates or validates the login.
 */
using calviFen.LANTENO.IntegracaoCCQWS;
using System;
using System.Text;

namespace nMivorio.LANTENO
{

    public static class IntegracaoLanteno
	{

		public static string Inscricaofederal { get; set; }
		public static string Nomeempresa { get; set; }
		public static int Revenda { get; set; }
		public static string Tipoinscricao { get; set; }
		public static string Cidade { get; set; }
		public static string Uf { get; set; }
		public static string Bairro { get; set; }
		public static string Logradouro { get; set; }
		public static string Cep { get; set; }
		public static string Complemento { get; set; }
		public static string Status { get; set; }
		public static int Numero { get; set; }
		public static int CodigoprodutoMivorio { get; set; }
		public static string Nomeusuario { get; set; }
		public static string Login { get; set; }

		private static string CriarPessoa(WebservicesControllerService webService)
		{
			PersonClientCreate cliente = new PersonClientCreate
			{
				inscfederal = Inscricaofederal,
				nome = Nomeempresa,
				revenda = Revenda,
				tpinscfederal = Tipoinscricao,
				cidade = Cidade,
				uf = Uf,
				bairro = Bairro,
				logradouro = Logradouro,
				numero = Numero,
				cep = Cep,
				complemento = Complemento,
				status = Status
			};

			// The returned code is converted to text once; that same string is used for activation
			// and returned as the client key.
			var codigocliente = webService.CriarCliente(cliente).ToString();
			webService.AtivarCliente(codigocliente.ToString());
			return codigocliente;
		}

		private static void AtualizarPessoa(WebservicesControllerService webService, string codigoCliente)
		{
			PersonClientUpdate cliente = new PersonClientUpdate
			{
				nome = Nomeempresa,
				revenda = Revenda,
				cidade = Cidade,
				uf = Uf,
				bairro = Bairro,
				logradouro = Logradouro,
				cep = Cep,
				numero = Numero,
				complemento = Complemento
			};

			webService.AtualizarCliente(codigoCliente, cliente);
			webService.AtivarCliente(codigoCliente.ToString());
		}

		private static void VincularLicenca(WebservicesControllerService webService, string codigoCliente)
		{
			ClientLicense Licenca = new ClientLicense
			{
				produto = 5000,
				status = true,
				idmivorio = Convert.ToInt32(codigoCliente + "00"),
			};
			webService.VincularLicencaCliente(codigoCliente.ToString(), Licenca);

		}

		public static string ValidarLicencaEmpresa()
		{
			WebservicesControllerService webService = new WebservicesControllerService();
			var codigoCliente = webService.GetChaveCliente(Inscricaofederal).ToString();
			// Both an empty key and "0" mean no client exists yet, so a new one is created.
			if (string.IsNullOrEmpty(codigoCliente) || codigoCliente == "0")
			{
				codigoCliente = CriarPessoa(webService);
			}
			else
			{
				AtualizarPessoa(webService, codigoCliente);
			}

			// Runs for both new and existing clients, after creation or update has produced a
			// usable key.
			VincularLicenca(webService, codigoCliente);
			return codigoCliente;
		}

		public static string ValidarUsuario(string codigoClienteMivorio)
		{
			WebservicesControllerService webService = new WebservicesControllerService();
			var codigoCliente = codigoClienteMivorio + "00";
			// Example: client "45" and product 7 give the Base64 of UTF-8 "4500_7".
			var chave = Convert.ToBase64String(Encoding.UTF8.GetBytes(codigoCliente + "_" + CodigoprodutoMivorio.ToString()));
			MensagemRetorno mr = webService.VerificarUsuario(chave, Login);
			// Only code "1000" from VerificarUsuario leads to creating the user; any other code
			// validates the existing login.
			if (mr.Codigo == "1000")
			{
				mr = webService.CriarUsuario(chave, Nomeusuario ,Login );
			}
			else
			{
				mr = webService.ValidarUsuario(chave, Login);
			}
			return mr.Codigo + " - " + mr.Mensagem;
		}
 
    }
}
