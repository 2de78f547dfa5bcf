using nMivorio.Tools;
using Xunit;

namespace MivorioEmpresarial.Tests.Regras026
{
    /// <summary>
    /// The FEBRABAN check digits of slips and utility bills (the codes below were made with the published rules: bank slip of bank 341,
    /// due factor 1000, value 123.46; utility bills of segment 2 with value identifier 6 (modulo 10) and 8 (modulo 11)) and the EAN-14 label text.
    /// </summary>
    public class CodigosBarrasTests
    {
        [Theory]
        [InlineData("34199100000000123461091234567812345678901230", true)]                  // bank slip barcode, general digit 9 at position 5
        [InlineData("34191100000000123491091234567812345678901230", true)]                  // general digit 11 - remainder = 11 becomes 1
        [InlineData("34191.09123 34567.812341 56789.012301 9 10000000012346", true)]        // its typed line, separators ignored
        [InlineData("82660000001234500001234567890123456789012345", true)]                  // utility bill, modulo 10 digit at position 4
        [InlineData("82880000001234500001234567890123456789012345", true)]                  // utility bill, modulo 11
        [InlineData("826600000010 234500001230 456789012345 567890123456", true)]           // typed line of the utility bill, each block's digit
        [InlineData("828800000014234500001232456789012341567890123457", true)]
        [InlineData("34198100000000123461091234567812345678901230", false)]                 // wrong general digit
        [InlineData("34191100000000123461091234567812345678901230", false)]
        [InlineData("34191.09123 34567.812341 56789.012301 8 10000000012346", false)]       // typed line with the wrong general digit
        [InlineData("34191.09124 34567.812341 56789.012301 9 10000000012346", false)]       // a field's modulo 10 digit wrong
        [InlineData("82670000001234500001234567890123456789012345", false)]
        [InlineData("826600000010234500001230456789012345567890123457", false)]             // last block's digit wrong
        [InlineData("3419910000000012346109123456781234567890123", false)]                  // 43 digits
        [InlineData(null, false)]
        public void ValidaODigitoDoCodigoDeBarrasOuDaLinhaDigitavel(string codigo, bool valido)
        {
            Assert.Equal(valido, Utilidades.ValidarCodigoBarras(codigo));
        }

        [Theory]
        [InlineData("34198100000000123461091234567812345678901230", "Dígito verificador esperado: 9")]
        [InlineData("34191.09123 34567.812341 56789.012301 8 10000000012346", "Dígito verificador esperado: 9")]
        [InlineData("826700000010234500001230456789012345567890123456", "Dígito verificador esperado: 6")]
        [InlineData("341991000000001234610912345678", "O código deve ter 44, 47 ou 48 dígitos.")]
        public void MostraODigitoEsperado(string codigo, string mensagem)
        {
            Assert.Equal(mensagem, Utilidades.VerificarDigito(codigo));
        }

        [Theory]
        [InlineData("17891234567895", "(A\u00e7<R\u00c6\u00dc\u00ed)")] // pairs 17 89 12 34 56 78 95: 00-49 from '0', 50-99 from Chr(192)
        [InlineData(" 00000000004999 ", "(00000a\u00f1)")]
        [InlineData("1789123456789", "")]  // 13 digits
        [InlineData("1789123456789A", "")]
        [InlineData(null, "")]
        public void Ean14NaFonteIntercalada2de5(string codigo, string texto)
        {
            Assert.Equal(texto, new CodigoEan14().Encriptar(codigo));
        }
    }
}
