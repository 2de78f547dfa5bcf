/*
 * Adds a CNAB string to the identity fields inherited from AbstractEntidade, with an empty
 * constructor, a value-based constructor and a copying constructor.
 */
using dalroLor_DDA.Abstratras.Entidade;

namespace dalroLor_DDA.Entidade
{
    public class clsEntidade : AbstractEntidade
    {
        private string _CNAB = "";

        public string CNAB { get => _CNAB; set => _CNAB = value; }

        public clsEntidade()
        {

        }

        /// <summary>
        /// Only nrcpfcnpj is required; name and CNAB fall back to empty strings.
        /// </summary>
        public clsEntidade(string nrcpfcnpj, string nome = "", string cnab = "")
        {
            this.NrCpfCnpj = nrcpfcnpj;
            this.Nome = nome;
            this.CNAB = cnab;
        }

        public clsEntidade(clsEntidade entidade)
        {
            this.NrCpfCnpj = entidade.NrCpfCnpj;
            this.Nome = entidade.Nome;
            this.CNAB = entidade.CNAB;
        }
    }

}
