/*
 * Contract of the link screen: it lists the stock natures of a branch with their linked accounting
 * table, lists the accounting tables, and saves the links the user changed, each answer wrapped in
 * a ServicoResposta.
 */
using System.Collections.Generic;
using Mivorio.Empresarial.Negocios.Contabilidade.Dtos;

namespace Mivorio.Empresarial.Negocios.Contabilidade.Interfaces
{
    /// <summary>Links stock natures to the accounting table of a branch.</summary>
    public interface IVincularTabelaContabilNaturezaServico
    {
        ServicoResposta<List<NaturezaVinculoDto>> ObterRegistrosNaturezas(string campo, string metodo, string filtro, int codigoFilial);

        ServicoResposta<List<TabelaContabilVinculoDto>> ObterRegistrosTabelasContabeis(string campo, string metodo, string filtro);

        ServicoResposta GravarVinculos(List<NaturezaVinculoDto> naturezas, int codigoFilial);
    }
}
