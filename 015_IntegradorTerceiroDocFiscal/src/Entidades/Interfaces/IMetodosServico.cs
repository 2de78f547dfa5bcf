/*
 * Declares how to issue, look up and change a service record, each returning a RetornoDTo.
 */
using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Servico;

namespace IntegradorTerceiroDocFiscal.Entidades.Interfaces
{
    public interface IMetodosServico
    {
        RetornoDTo Emitir(ServicoDTo servico);
        RetornoDTo Consultar(string idServico);
        RetornoDTo Alterar(string idServico);
    }

}
