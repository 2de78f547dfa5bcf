/*
 * Holds a company's data for the batch header: the identity fields inherited from
 * AbstractEntidade, plus agreement number, CNAB, occurrence and information strings. An instance
 * is built empty, from named arguments, or as a field-by-field copy of another clsEmpresa.
 */
using dalroLor_DDA.Abstratras.Entidade;

namespace dalroLor_DDA.Entidade
{
    public class clsEmpresa : AbstractEntidade
    {
        //Header de Lote
        private string _NrConvenio = "";
        private string _CNAB = "";
        private string _Ocorrencia = "";
        private string _Informacao = "";

        public clsEmpresa()
        {
        }

        /// <summary>
        /// Every parameter is optional, but new clsEmpresa() with no arguments binds to the
        /// parameterless constructor. Positional callers should note the last two arguments: the
        /// seventh is nomeEntidadeEmpresa and the eighth is nrCpfCnpjEntidadeEmpresa, the reverse
        /// of the number-then-name order used by nrcpfcnpj and nome.
        /// </summary>
        public clsEmpresa(string nrcpfcnpj = "", string nome = "", string nrconvenio = "", string cnab = ""
            , string ocorrencia = "", string informacao = "", string nomeEntidadeEmpresa = "", string nrCpfCnpjEntidadeEmpresa = "")
        {
            this.NrCpfCnpj = nrcpfcnpj;
            this.Nome = nome;
            this.NrConvenio = nrconvenio;
            this.CNAB = cnab;
            this.Ocorrencia = ocorrencia;
            this.Informacao = informacao;
            this.NrCpfCnpjEntidadeEmpresa = nrCpfCnpjEntidadeEmpresa;
            this.NomeEntidadeEmpresa = nomeEntidadeEmpresa;
        }

        /// <summary>
        /// Copies all eight values, four of them through the inherited properties, so the source
        /// must be a real instance.
        /// </summary>
        public clsEmpresa(clsEmpresa empresa)
        {
            this.NrCpfCnpj = empresa.NrCpfCnpj;
            this.Nome = empresa.Nome;
            this.NrConvenio = empresa.NrConvenio;
            this.CNAB = empresa.CNAB;
            this.Ocorrencia = empresa.Ocorrencia;
            this.Informacao = empresa.Informacao;
            this.NrCpfCnpjEntidadeEmpresa = empresa.NrCpfCnpjEntidadeEmpresa;
            this.NomeEntidadeEmpresa = empresa.NomeEntidadeEmpresa;
        }

        public string NrConvenio
        { get { return _NrConvenio; } set { _NrConvenio = value; } }
        public string CNAB { get => _CNAB; set => _CNAB = value; }
        public string Ocorrencia { get => _Ocorrencia; set => _Ocorrencia = value; }
        public string Informacao { get => _Informacao; set => _Informacao = value; }
    }
}
