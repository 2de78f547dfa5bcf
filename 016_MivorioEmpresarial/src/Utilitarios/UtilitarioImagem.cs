using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using ZXing;
using ZXing.QrCode;

namespace Mivorio.Empresarial.Utilitarios
{
    /// <summary>Images the labels and the firearm registry print: QR codes, the metafile the label layout takes, the metafile check.</summary>
    public static class UtilitarioImagem
    {
        /// <summary>A square QR code of the text, the given size in pixels.</summary>
        public static Bitmap GerarQRCode(string texto, int tamanho)
        {
            var escritor = new BarcodeWriter { Format = BarcodeFormat.QR_CODE, Options = new QrCodeEncodingOptions { Width = tamanho, Height = tamanho, Margin = 0 } };
            return escritor.Write(texto);
        }

        /// <summary>The image saved as a Windows metafile (GDI+ writes PNG where it has no metafile encoder).</summary>
        public static MemoryStream ConverterImagemWmf(Image imagem)
        {
            var fluxo = new MemoryStream();
            imagem.Save(fluxo, ImageFormat.Wmf);
            return fluxo;
        }

        /// <summary>True for the bytes of a Windows metafile: the placeable header (9A C6 CD D7) or a plain one (type 1 or 2, header of 9 words).</summary>
        public static bool IsWMFImage(byte[] imagem)
        {
            if (imagem == null || imagem.Length < 4) return false;
            if (imagem[0] == 0xD7 && imagem[1] == 0xCD && imagem[2] == 0xC6 && imagem[3] == 0x9A) return true;
            return (imagem[0] == 1 || imagem[0] == 2) && imagem[1] == 0 && imagem[2] == 9 && imagem[3] == 0;
        }
    }
}
