/*
 * Declares the three Movimentos values with fixed numbers 0, 1 and 2.
 */
namespace VelmeZa.Utils.Enums
{
    public enum Movimentos
    {
        Entrada = 0,

        Saida = 1,

        /// <summary>
        /// Ambos is its own value 2, not Entrada and Saida combined.
        /// </summary>
        Ambos = 2
    }
}
