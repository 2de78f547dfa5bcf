namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos
{
    /// <summary>
    /// #851
    /// </summary>
    public class Motorista
    {
        /// <summary>
        /// Nome do Motoristas Dos Veículos.
        /// </summary>
        public string Nome { get; set; }

        /// <summary>
        /// CPF do Motorista.
        /// </summary>
        public string CPF { get; set; }
    }
}
