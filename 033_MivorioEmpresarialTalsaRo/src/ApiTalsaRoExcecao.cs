/*
 * Plain exception type, optionally carrying a message, with no extra state.
 */
using System;

namespace Mivorio.Empresarial.TalsaRo
{
	public class ApiTalsaRoExcecao : Exception
	{
		public ApiTalsaRoExcecao()
		{
		}

		public ApiTalsaRoExcecao(string mensagem) : base(mensagem)
		{
		}
	}
}
