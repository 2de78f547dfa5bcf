using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Imposto
{
    /// <summary>
    /// Reference to the taker's document. It may give an NF-e key, the data of a paper invoice, or
    /// a CT-e key.
    /// </summary>
    public class TomadorICMS
    {
        /// <summary>
        /// Chave da NF-e.
        /// </summary>
        public string ChaveNFeReferenciada { get; set; }

        /// <summary>
        /// Ou preencher as informações da Nota Fiscal referenciada.
        /// </summary>
        public ReferenciaNotaFiscal ReferenciaNF { get; set; }
        /// <summary>
        /// Neste caso, deve ser tratado como ST de outro UF, preencher a tag UFICMSOutroUF.
        /// </summary>

        public string ChaveCTeReferenciado { get; set; }

        /// <summary>
        /// All three references start as null.
        /// </summary>
        public TomadorICMS()
        {
         
        }

    }
}
