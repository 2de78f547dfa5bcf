/*
 * Looks up freight-document rows in the shared database context by code and turns each row's
 * document number into an integer duplicate segment.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Cte
{
	public class BuscarDuplicataAReceberServico
	{
		private readonly BancoContextoBase _contexto;

		public BuscarDuplicataAReceberServico(BancoContextoBase contexto)
		{
			_contexto = contexto;
		}
		/// <summary>
		/// Gives an empty list when no row has this code, and one segment per matching row.
		/// NumeroDocumento goes through int.Parse, so it must hold integer text.
		/// </summary>
		public List<DuplicataSegmento> Buscar(int codigo)
		{
			return _contexto.CTETransporteConhecimentoFrete.
                    Where(cteLancamentos => cteLancamentos.Codigo == codigo)
                    .Select(cteLancamentos => new DuplicataSegmento()
                    {
                        Duplicata = int.Parse(cteLancamentos.NumeroDocumento)
                    }).ToList();
        }
    }
}
