namespace nMivorio.Tools
{
    /// <summary>
    /// The text of an EAN-14 (DUN-14) barcode for the interleaved 2 of 5 barcode font the labels print with: start "(", each pair of
    /// digits as one character (00-49 from '0', 50-99 from Chr(192)), stop ")"; empty when the code is not 14 digits.
    /// </summary>
    public class CodigoEan14
    {
        public string Encriptar(string codigoBarras)
        {
            var codigo = (codigoBarras ?? "").Trim();
            if (codigo.Length != 14 || !long.TryParse(codigo, out _))
                return "";
            var texto = new System.Text.StringBuilder("(");
            for (var i = 0; i < codigo.Length; i += 2)
            {
                var par = int.Parse(codigo.Substring(i, 2));
                texto.Append((char)(par <= 49 ? par + 48 : par + 142));
            }
            return texto.Append(')').ToString();
        }
    }
}
