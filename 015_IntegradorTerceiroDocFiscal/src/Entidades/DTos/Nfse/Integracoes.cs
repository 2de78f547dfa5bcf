/*
 * Groups integration settings, and PlugStorage is its only member.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class Integracoes
    {
        public PlugStorage PlugStorage { get; set; }
    }
}
