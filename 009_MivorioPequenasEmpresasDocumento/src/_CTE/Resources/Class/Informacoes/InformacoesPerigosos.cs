/*
 * Describes one dangerous product in the CT-e as plain strings; InformacoesCTeNormal keeps a list
 * of these.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    public class InformacoesPerigosos
    {
        /// <summary>
        /// Número ONU/UN.
        /// </summary>
        public string NumeroONU { get; set; }
        public string NomeApropriadoProduto { get; set; }
        /// <summary>
        /// Classe ou Divisão de risco.
        /// </summary>
        public string ClasseRisco { get; set; }
        public string GrupoEmbalagem { get; set; }
        /// <summary>
        /// Quantities and flash point are strings, not numbers, so their format is left entirely to
        /// the caller.
        /// </summary>
        public string QuantidadeTotalProduto { get; set; }
        public string QuantidadeTipoVolumes { get; set; }
        public string PontoFulgor { get; set; }
        public InformacoesPerigosos()
        {

        }

    }
}
