/*
 * Holds an error message and a list of string-array error entries.
 */
using System.Collections.Generic;

namespace Mivorio.MercosMobile.Entidades.RetornoErros
{
    public class RetornoRequisicaoErro
    {
        public string mensagem { get; set; }

        public List<string[]> erros { get; set; }
    }
}
