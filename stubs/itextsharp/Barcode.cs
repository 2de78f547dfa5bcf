// Stand-in for iTextSharp.text.pdf.Barcode128 and BarcodeInter25 (iTextSharp, not served in its
// System.Drawing form): only the members 026 (nfe.Gera_Codigo_BarraNFE/NFSE) calls. The image is drawn as
// iTextSharp draws it: one pixel per module, BarHeight pixels high, no quiet zone.
using System.Drawing;
using ZXing.OneD;

namespace iTextSharp.text.pdf
{
    public class Barcode128
    {
        public int CodeType { get; set; }
        public string Code { get; set; } = "";
        public float BarHeight { get; set; } = 24;
        /// <summary>Wide to narrow bar ratio of two-width codes; Code 128 does not use it.</summary>
        public float N { get; set; }

        /// <summary>The code as Code 128 (sets B and C as the encoder picks), dark modules in foreground.</summary>
        public Image CreateDrawingImage(Color foreground, Color background)
        {
            bool[] modulos = new Code128Writer().encode(Code ?? "");
            int altura = (int)BarHeight;
            var imagem = new Bitmap(modulos.Length, altura);
            using (var g = Graphics.FromImage(imagem))
            using (var pincel = new SolidBrush(foreground))
            {
                g.Clear(background);
                for (int x = 0; x < modulos.Length; x++)
                    if (modulos[x])
                        g.FillRectangle(pincel, x, 0, 1, altura);
            }
            return imagem;
        }
    }

    /// <summary>Interleaved 2 of 5; 026 creates one but draws only the Code 128.</summary>
    public class BarcodeInter25
    {
    }
}
