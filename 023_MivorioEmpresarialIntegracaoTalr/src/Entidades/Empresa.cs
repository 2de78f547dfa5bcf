/*
 * Holds per-company settings: working environment, codes and the consumer key and secret pair.
 */
namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class Empresa
    {
        public AmbienteTrabalho AmbienteTrabalho;
        public int Codigo;
        public int CodigoFilial;
        public string ConsumerKey;
        public string ConsumerSecret;
    }
}
