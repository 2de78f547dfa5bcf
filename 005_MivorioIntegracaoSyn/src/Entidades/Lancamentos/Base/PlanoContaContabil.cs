/*
 * Chart-of-accounts line record marked by "P", holding the branch CNPJ, the account's type,
 * classification, code and name, and an optional office-side account code.
 */
using Mivorio.GeradorArquivoTexto;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base
{
    public class PlanoContaContabil : ConteudoLinha
    {
        [ValorTexto]
        public string Identificador { get; } = "P";

        /// <summary>
        /// Cnpj completo com zeros à esquerda
        /// </summary>
        [ValorTexto(IgnorarFormatoString = true)]
        public string CnpjFilial { get; set; }

        /// <summary>
        /// An unset value is 0, which is neither Sintetica (1) nor Analitica (2).
        /// </summary>
        [ValorNumerico]
        public Enumeradores.TipoContaContabil TipoContaContabil { get; set; }

        [ValorTexto]
        public string ClassificacaoContaContabil { get; set; }

        /// <summary>
        /// Non-nullable, while the office account code below is nullable.
        /// </summary>
        [ValorNumerico]
        public int CodigoContaContabil { get; set; }

        [ValorTexto]
        public string NomeContaContabil { get; set; }

        [ValorNumerico]
        public int? CodigoContaContabilEscritorioContabil { get; set; }
    }
}
