using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.IO;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>The product registration's services (the photo stored in IM_FOTO of TBL_MATERIAIS).</summary>
    public class Material
    {
        /// <summary>The size of the product screen's photo box, which the stored photo is made to fit.</summary>
        private const int LarguraMaxima = 230;
        private const int AlturaMaxima = 145;

        private readonly string _conexao;

        public Material(string conexao)
        {
            _conexao = conexao;
        }

        /// <summary>
        /// The picture file scaled down, keeping its proportions, to fit the screen's photo box (a smaller picture is
        /// kept at its size), as JPEG bytes.
        /// </summary>
        public MemoryStream RedimensionarImagem(string caminhoArquivo)
        {
            using (var original = Image.FromFile(caminhoArquivo))
            {
                var escala = Math.Min(1d, Math.Min((double)LarguraMaxima / original.Width, (double)AlturaMaxima / original.Height));
                var largura = Math.Max(1, (int)Math.Round(original.Width * escala));
                var altura = Math.Max(1, (int)Math.Round(original.Height * escala));

                using (var redimensionada = new Bitmap(largura, altura))
                {
                    using (var grafico = Graphics.FromImage(redimensionada))
                    {
                        grafico.InterpolationMode = InterpolationMode.HighQualityBicubic;
                        grafico.Clear(Color.White);
                        grafico.DrawImage(original, 0, 0, largura, altura);
                    }

                    var fluxo = new MemoryStream();
                    redimensionada.Save(fluxo, ImageFormat.Jpeg);
                    fluxo.Position = 0;
                    return fluxo;
                }
            }
        }
    }
}
