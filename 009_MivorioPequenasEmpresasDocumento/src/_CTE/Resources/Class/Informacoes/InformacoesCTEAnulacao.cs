using System;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// Identifies the CT-e to be voided by its access key and carries an issue date.
    /// </summary>
    public class InformacoesCTEAnulacao
    {
        /// <summary>
        /// CHAVE ou CHAVE de Acesso do CT-e a ser anulado.
        /// </summary>
        public string ChaveCTeAnulacao { get; set; }
        /// <summary>
        /// Data de Emissão
        /// </summary>
        public DateTime DataEmissao { get; set; }
        /// <summary>
        /// DataEmissao stays at DateTime.MinValue until it is set.
        /// </summary>
        public InformacoesCTEAnulacao()
        {

        }
    }
}
