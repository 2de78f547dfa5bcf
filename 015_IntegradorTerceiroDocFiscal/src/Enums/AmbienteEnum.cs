/*
 * Chooses the target environment, either homologation or production.
 */
namespace IntegradorTerceiroDocFiscal.Enums
{
    public enum AmbienteEnum
    {
        /// <summary>
        /// This is the first member, with value 0, so a default AmbienteEnum is Homologacao.
        /// </summary>
        Homologacao,
        Producao
    }
}
