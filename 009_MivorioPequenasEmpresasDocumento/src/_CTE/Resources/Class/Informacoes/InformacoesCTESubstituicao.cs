using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Imposto;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
	/// #908 Informações referentes ao CT-e que será substituído pelo CT-e atual.
	/// </summary>
    public class InformacoesCTESubstituicao
    {
        /// <summary>
        /// Número do protocolo que compõe a chave de acesso do CT-e que será substituído, não sendo possível a utilização do mesmo número de protocolo no CT-es.
        /// </summary>
        public string ChaveCTeOriginal { get; set; }

        /// <summary>
        /// Grupo ICMS tipo 00 ou 20.
        /// </summary>
        public TomadorICMS TomadorICMS { get; set; }

        /// <summary>
        /// Grupo ICMS tipo 90.
        /// </summary>
        public TomadorNaoICMS TomadorNaoICMS { get; set; }

        /// <summary>
        /// ChaveCTeOriginal, TomadorICMS and TomadorNaoICMS all start as null. Per the member
        /// comments, TomadorICMS covers ICMS types 00 or 20 and TomadorNaoICMS covers type 90.
        /// </summary>
        public InformacoesCTESubstituicao()
        {

        }

    }
}
