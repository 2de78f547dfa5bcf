/*
 * Abstract base that holds the shared street-address fields as plain settable strings, with no
 * validation or formatting of any of them.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract {
    public abstract class EnderecoBasico {
        public string Logradouro { get; set; }
        public string Numero { get; set; }
        public string Complemento { get; set; }

        public string Bairro { get; set; }

        public string CEP { get; set; }
        public string Fone { get; set; }
    }
}
