/*
 * The address of a slip's party. BancoNordeste joins TipoLogradouro, Logradouro, Numero and
 * Complemento into one street field and writes Cep as its digits only.
 */
namespace nMivorio.ServicosBancarios.Cobranca.Dominio
{
    /// <summary>Postal address of the payee or the payer of a bank slip.</summary>
    public class Endereco
    {
        public string TipoLogradouro { get; set; }
        public string Logradouro { get; set; }
        public string Numero { get; set; }
        public string Complemento { get; set; }
        public string Bairro { get; set; }
        public string Cidade { get; set; }
        public string Uf { get; set; }
        public string Cep { get; set; }

        /// <summary>
        /// Each field is stored as given, nulls included; the remittance treats null text as empty
        /// when writing.
        /// </summary>
        public static Endereco CriarEndereco(string tipoLogradouro, string logradouro, string numero, string complemento,
                                             string bairro, string cidade, string uf, string cep)
        {
            return new Endereco
            {
                TipoLogradouro = tipoLogradouro, Logradouro = logradouro, Numero = numero, Complemento = complemento,
                Bairro = bairro, Cidade = cidade, Uf = uf, Cep = cep
            };
        }
    }
}
