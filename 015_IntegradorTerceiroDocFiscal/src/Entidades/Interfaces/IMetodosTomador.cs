/*
 * Declares how to register, change and look up a service taker, with the CNPJ as the key for
 * changes and lookups.
 */
using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.DTos.Nfse;

namespace IntegradorTerceiroDocFiscal.Entidades.Interfaces
{
    public interface IMetodosTomador
    {
        RetornoDTo CadastrarTomador(TomadorDTo tomador);
        RetornoDTo AlterarTomador(string cnpj, TomadorDTo tomador);
        RetornoDTo ConsultarTomador(string cnpj);
    }

}
