using System;
using System.Collections.Generic;

namespace Mivorio.Empresarial.Entities.Exportacoes.Retorno
{
    /// <summary>
    /// A bank return read from an API instead of a file: the titles it reports, and their write-off.
    /// The return screen lists these titles in place of its return table when a service is set.
    /// </summary>
    public interface IServicoRetorno
    {
        /// <summary>The titles of the return, located in the system or not.</summary>
        List<DadosTituloBaixaRetorno> RetornarTitulos();

        /// <summary>Writes off the located titles in the given currency; with no date, on each title's credit date.</summary>
        void BaixarTitulos(int codigoMoeda, DateTime? dataBaixa);
    }
}
