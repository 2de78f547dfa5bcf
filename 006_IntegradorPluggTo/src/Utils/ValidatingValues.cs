/*
 * Reports whether a string has content: false for null, empty or whitespace-only input.
 */
namespace IntegradorPluggTo.Utils
{
    public static class ValidatingValues
    {
        public static bool ExistingValue(string data)
        {
            return !(data == null || string.IsNullOrEmpty(data) || string.IsNullOrWhiteSpace(data));
        }

    }
}
