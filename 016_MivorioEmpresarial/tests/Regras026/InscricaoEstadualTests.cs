/*
 * Tests the string extension that checks a state registration for a given state code: every valid
 * case must pass and every invalid one must fail. The valid inputs show that punctuation is
 * ignored, the state code is case-insensitive and a padded lower-case isento is accepted. The
 * invalid inputs alter only the check digit, or give a length, state code or content that no rule
 * accepts.
 */
using nMivorio.Tools;
using Xunit;

namespace MivorioEmpresarial.Tests.Regras026
{
    /// <summary>The state registration check of each state (the numbers are the states' published examples).</summary>
    public class InscricaoEstadualTests
    {
        /// <summary>
        /// Some states appear more than once to cover alternative layouts: BA's two check schemes
        /// and two lengths, RN with 9 and with 10 digits, and SP's rural-producer form starting
        /// with P.
        /// </summary>
        [Theory]
        [InlineData("01.004.823/001-12", "AC")]
        [InlineData("240000048", "AL")]
        [InlineData("030123459", "AP")]
        [InlineData("999999990", "AM")]
        [InlineData("123456-63", "BA")]   // 8 digits, modulo 10
        [InlineData("612345-57", "BA")]   // 8 digits starting with 6: modulo 11
        [InlineData("1000003-06", "BA")]  // 9 digits
        [InlineData("06000001-5", "CE")]
        [InlineData("07.300001.001-09", "DF")]
        [InlineData("999999990", "ES")]
        [InlineData("10.987.654-7", "GO")]
        [InlineData("12000038-5", "MA")]
        [InlineData("0013000001-9", "MT")]
        [InlineData("28000000-6", "MS")]
        [InlineData("062.307.904/0081", "mg")]
        [InlineData("15-999999-5", "PA")]
        [InlineData("06000001-5", "PB")]
        [InlineData("123.45678-50", "PR")]
        [InlineData("0321418-40", "PE")]
        [InlineData("012345679", "PI")]
        [InlineData("99.999.99-3", "RJ")]
        [InlineData("20.040.040-1", "RN")]
        [InlineData("20.0.040.040-0", "RN")]
        [InlineData("224/3658792", "RS")]
        [InlineData("0000000062521-3", "RO")]
        [InlineData("24006628-1", "RR")]
        [InlineData("251.040.852", "SC")]
        [InlineData("110.042.490.114", "SP")]
        [InlineData("P-01100424.3/002", "SP")] // rural producer
        [InlineData("27123456-3", "SE")]
        [InlineData(" isento ", "RS")]
        public void InscricaoValidaDoEstado(string inscricao, string uf)
        {
            Assert.True(inscricao.EhInscricaoEstadualValida(uf));
        }

        /// <summary>
        /// Each state case in the first group is a valid number from above with its last digit
        /// raised by one, so only the check digit is wrong.
        /// </summary>
        [Theory]
        [InlineData("01.004.823/001-13", "AC")]
        [InlineData("240000049", "AL")]
        [InlineData("123456-64", "BA")]
        [InlineData("10.987.654-8", "GO")]
        [InlineData("062.307.904/0082", "MG")]
        [InlineData("0321418-41", "PE")]
        [InlineData("99.999.99-4", "RJ")]
        [InlineData("20.040.040-2", "RN")]
        [InlineData("0000000062521-4", "RO")]
        [InlineData("24006628-2", "RR")]
        [InlineData("110.042.490.115", "SP")]
        [InlineData("999999990", "RS")]   // another state's length
        [InlineData("240000048", "XX")]   // unknown state
        [InlineData("", "SP")]
        [InlineData("ABC", "SP")]
        public void InscricaoInvalidaERecusada(string inscricao, string uf)
        {
            Assert.False(inscricao.EhInscricaoEstadualValida(uf));
        }
    }
}
