using System;

namespace Mivorio.Empresarial.TalsaRo
{
	/// <summary>
	/// Thrown when the invoicing service cannot be reached, kept apart from ApiTalsaRoExcecao so
	/// callers can tell an outage from an error the service reports.
	/// </summary>
	public class ApiIndisponivelExcecao : Exception
	{
		public ApiIndisponivelExcecao()
		{
		}

		public ApiIndisponivelExcecao(string mensagem) : base(mensagem)
		{
		}
	}
}
