/*
 * Checks CnpjValido against the CNPJ check-digit rule.
 */
using Mivorio.Empresarial.Utilitarios;
using Xunit;

namespace MivorioEmpresarial.Tests.ServicosLotesPedidos
{
    public class UtilitarioTextoTests
    {
        /// <summary>
        /// The cases are one valid number with and without its mask, a wrong second check digit, a
        /// wrong first check digit, all digits equal, and thirteen digits.
        /// </summary>
        [Theory]
        [InlineData("11.222.333/0001-81", true)]
        [InlineData("11222333000181", true)]
        [InlineData("11222333000182", false)]
        [InlineData("11222333000191", false)]
        [InlineData("11111111111111", false)]
        [InlineData("1122233300018", false)]
        public void CnpjValidoConfereOsDigitos(string cnpj, bool valido)
        {
            Assert.Equal(valido, UtilitarioTexto.CnpjValido(cnpj));
        }
    }
}
