using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
	/// #871
	/// </summary>
    public class InformacoesCobranca
    {
        /// <summary>
        /// Informações da Fatura.
        /// </summary>
        public InformacoesFatura InformacoesFatura { get; set; }
        /// <summary>
        /// Informações das Duplicatas.
        /// </summary>
        public List<InformacoesDuplicatas> InformacoesDuplicatas { get; set; }

        /// <summary>
        /// Both members start null. Callers must assign the invoice and the list before use.
        /// </summary>
        public InformacoesCobranca()
        {

        }

    }
}
