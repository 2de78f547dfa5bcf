using System.Linq;
using System.Text.RegularExpressions;

namespace Tecnologia.Infra.Framework.Extensions
{
    public static class StringExtensions
    {
        private static readonly Regex EmailRegex = new Regex(@"^[^@\s;]+@[^@\s;]+\.[^@\s;]+$");

        /// <summary>
        /// True when the text holds one or more e-mail addresses separated by ';', each of them valid.
        /// </summary>
        public static bool AreValidEmailAddresses(this string emails)
        {
            return !string.IsNullOrWhiteSpace(emails) &&
                   emails.Split(';').All(email => EmailRegex.IsMatch(email.Trim()));
        }
    }
}
