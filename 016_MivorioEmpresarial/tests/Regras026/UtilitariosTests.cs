/*
 * Checks a set of helpers: CSV reading into objects, folder zipping, QR code drawing and product
 * photo resizing. It also covers byte-signature checks for metafiles and PDFs, fixed-width field
 * filling, enum conversion and listing, and filling a combo box from an enum. Tests that touch
 * files work inside a temporary folder created per test and removed afterwards.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Mivorio.Empresarial.Utilitarios;
using nMivorio.Tools;
using nMivorio.Utils.Extensions;
using Xunit;

namespace MivorioEmpresarial.Tests.Regras026
{
    public class UtilitariosTests : IDisposable
    {
        /// <summary>
        /// The GUID in the name gives each test instance its own folder, since xUnit builds a new
        /// instance for every test.
        /// </summary>
        private readonly string _pasta = Path.Combine(Path.GetTempPath(), "utilitarios-" + Guid.NewGuid().ToString("N"));

        public UtilitariosTests()
        {
            Directory.CreateDirectory(_pasta);
        }

        public void Dispose()
        {
            // Deleting recursively also removes the subfolders and archives the tests leave
            // behind.
            Directory.Delete(_pasta, true);
        }

        public class ItemImportado
        {
            public string Codigo { get; set; }
            public int Quantidade { get; set; }
            public decimal? Valor { get; set; }
            public DateTime? Entrega { get; set; }
            /// <summary>
            /// Calculado has no setter, and reading the CSV still succeeds with it present.
            /// </summary>
            public string Calculado => Codigo + "!";
        }

        [Fact]
        public void CsvPreencheAsPropriedadesNaOrdemComACulturaDoPrograma()
        {
            var arquivo = Path.Combine(_pasta, "itens.csv");
            // The header's Qtde does not match the property Quantidade, yet the value arrives, so
            // columns map to properties by position. The first data row has spaces around its
            // fields, and the last rows have empty and missing fields.
            File.WriteAllLines(arquivo, new[] { "Codigo;Qtde;Valor;Entrega", " A-1 ; 3 ;12,5;05/03/2026", "", "B-2;7;;", "C-3;1" });
            var cultura = Thread.CurrentThread.CurrentCulture;
            // Numbers and dates are parsed with the thread's culture, so pt-BR reads 12,5 as
            // twelve and a half and takes the day first. The old culture is restored in finally
            // because it belongs to the thread that runs other tests.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("pt-BR");
            try
            {
                var itens = UtilitarioCsv.LerArquivo<ItemImportado>(arquivo, true, ';');

                // The expected text shows trimmed fields, a skipped blank line, and empty or
                // missing fields left null on the nullable properties.
                Assert.Equal(new[] { "A-1 3 12.5 2026-03-05", "B-2 7 - -", "C-3 1 - -" },
                    itens.Select(i => $"{i.Codigo} {i.Quantidade} {i.Valor?.ToString(CultureInfo.InvariantCulture) ?? "-"} {i.Entrega?.ToString("yyyy-MM-dd") ?? "-"}"));
                Assert.Throws<FormatException>(() => UtilitarioCsv.LerArquivo<ItemImportado>(arquivo, false, ';')); // the header read as an item
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = cultura;
            }
        }

        [Fact]
        public void ZipDaPastaSubstituiOAnterior()
        {
            Directory.CreateDirectory(Path.Combine(_pasta, "json", "notas"));
            File.WriteAllText(Path.Combine(_pasta, "json", "a.json"), "{\"a\":1}");
            File.WriteAllText(Path.Combine(_pasta, "json", "notas", "b.json"), "{\"b\":2}");
            File.WriteAllText(Path.Combine(_pasta, "nfse.zip"), "zip antigo");

            // The json folder is zipped into nfse.zip in the given folder, replacing the existing
            // file, which is plain text rather than a zip.
            UtilitarioZip.ZiparPasta("nfse", "json", _pasta);

            using (var zip = ZipFile.OpenRead(Path.Combine(_pasta, "nfse.zip")))
            {
                // Entry names are relative to the zipped folder, subfolders included. Backslashes
                // are mapped to slashes and the names sorted, so the check depends on neither the
                // separator nor the order inside the archive.
                Assert.Equal(new[] { "a.json", "notas/b.json" }, zip.Entries.Select(e => e.FullName.Replace('\\', '/')).OrderBy(n => n));
                using (var leitor = new StreamReader(zip.Entries.Single(e => e.Name == "b.json").Open()))
                    Assert.Equal("{\"b\":2}", leitor.ReadToEnd());
            }
        }

        [Fact]
        public void QrCodeDoTamanhoPedidoComOTexto()
        {
            using (var imagem = UtilitarioImagem.GerarQRCode("https://exemplo.com.br/arma?serie=SN-001", 150))
            {
                // The bitmap comes back at the requested size in pixels on both axes.
                Assert.Equal(new Size(150, 150), imagem.Size);
                // The null-conditional makes a failed decode show up as a null text in the
                // assertion rather than as a null-reference exception.
                Assert.Equal("https://exemplo.com.br/arma?serie=SN-001", new ZXing.BarcodeReader().Decode(imagem)?.Text);
            }
        }

        [Theory]
        [InlineData(460, 100, 230, 50)]  // wider than the photo box: scaled to its width
        [InlineData(100, 290, 50, 145)]  // taller: to its height
        [InlineData(460, 290, 230, 145)]
        [InlineData(50, 40, 50, 40)]     // a smaller picture keeps its size
        public void FotoDoProdutoCabeNaCaixaDaTelaMantendoAProporcao(int largura, int altura, int larguraFinal, int alturaFinal)
        {
            // Every case fits one factor, the smallest of 230 over the width, 145 over the height
            // and 1. A 460x100 picture gets 0.5 and becomes 230x50, while a 50x40 picture gets 1
            // and keeps its size.
            var arquivo = Path.Combine(_pasta, "foto.png");
            using (var imagem = new Bitmap(largura, altura))
                imagem.Save(arquivo, System.Drawing.Imaging.ImageFormat.Png);

            using (var fluxo = new Mivorio.Empresarial.Servico.Material("").RedimensionarImagem(arquivo))
            using (var foto = Image.FromStream(fluxo))
            {
                Assert.Equal(new Size(larguraFinal, alturaFinal), foto.Size);
                // The input here is a PNG, yet the returned stream holds a JPEG.
                Assert.Equal(System.Drawing.Imaging.ImageFormat.Jpeg.Guid, foto.RawFormat.Guid);
            }
        }

        [Theory]
        [InlineData(new byte[] { 0xD7, 0xCD, 0xC6, 0x9A, 0 }, true)] // placeable metafile header
        [InlineData(new byte[] { 1, 0, 9, 0, 0, 3 }, true)]           // plain metafile in memory
        [InlineData(new byte[] { 2, 0, 9, 0 }, true)]                 // plain metafile on disk
        [InlineData(new byte[] { 3, 0, 9, 0 }, false)]
        [InlineData(new byte[] { 1, 0, 8, 0 }, false)]
        [InlineData(new byte[] { 0x89, 0x50, 0x4E, 0x47, 0x0D }, false)] // PNG
        [InlineData(new byte[] { 0xD7, 0xCD, 0xC6 }, false)]         // too short
        [InlineData(null, false)]
        public void ReconheceOsBytesDeUmMetafile(byte[] bytes, bool metafile)
        {
            // Null and short arrays give false instead of throwing.
            Assert.Equal(metafile, UtilitarioImagem.IsWMFImage(bytes));
        }

        [Theory]
        [InlineData(new byte[] { 0x25, 0x50, 0x44, 0x46, 0x2D, 0x31 }, true)] // "%PDF-1"
        [InlineData(new byte[] { 0x25, 0x50, 0x44, 0x46 }, false)]
        [InlineData(new byte[] { 0x20, 0x25, 0x50, 0x44, 0x46, 0x2D }, false)]
        [InlineData(null, false)]
        public void ReconheceOsBytesDeUmPdf(byte[] bytes, bool pdf)
        {
            // The signature must start at the first byte, the four-byte array is rejected, and
            // null gives false.
            Assert.Equal(pdf, UtilitarioPdf.EhPdf(bytes));
        }

        [Theory]
        [InlineData("0330001", 8, 12, 42, "0", false, "033000100042")]          // a number before its zeros, the line widened to the field
        [InlineData("XXXXXXXXXX", 3, 5, "7", "0", false, "XX007XXXXX")]         // the field in the middle of a longer line
        [InlineData("", 1, 6, "AB", null, true, "AB    ")]                     // text after it, spaces when no fill is given
        [InlineData("12", 3, 5, "ABCDEFG", " ", true, "12ABC")]                // a longer value keeps its first characters
        public void CampoDeTamanhoFixoNaLinha(string linha, int inicio, int fim, object valor, object caractere, bool direita, string resultado)
        {
            // Positions are 1-based and inclusive, so the field width is fim minus inicio plus
            // one. In the first case, 8 to 12 gives five characters, so 42 is padded on the left
            // with zeros to 00042 and appended to the seven-character line. A line shorter than
            // fim is widened, and a longer value is cut to the width. With direita true, the value
            // comes first and the fill follows.
            Assert.Equal(resultado, linha.PreencherValorNaLinha(inicio, fim, valor, caractere, direita));
        }

        [Fact]
        public void CodigoLidoComoValorDoEnumerador()
        {
            // The integer is matched against the enum values, not against their declaration order.
            Assert.Equal(Situacao.B, 2.ToEnum<Situacao>());
            // An undefined value gives null when no default is passed, and gives the default when
            // one is, as on the next line.
            Assert.Null(5.ToEnum<Situacao>());
            Assert.Equal(Situacao.C, 5.ToEnum<Situacao>(Situacao.C));
            // ObterTodos orders by value, and a member without a Description falls back to its
            // name, as C does.
            Assert.Equal(new[] { "0 Zero", "1 C", "2 Dois" }, UtilitarioEnumerador.ObterTodos<Situacao>().Select(i => $"{i.Codigo} {i.Descricao}"));
        }

        public enum Situacao
        {
            /// <summary>
            /// B is declared first but has the highest value, and C has no Description; the listing
            /// and combo tests rely on both.
            /// </summary>
            [Description("Dois")] B = 2,
            [Description("Zero")] A = 0,
            C = 1
        }

        [Theory]
        [InlineData(false, "Zero|C|Dois")]
        [InlineData(true, "|Zero|C|Dois")]
        public void ComboDoEnumeradorNaOrdemDosValores(bool itemVazio, string itens)
        {
            using (var combo = new ComboBox())
            {
                // This old item shows that filling the combo clears it first.
                combo.Items.Add("antigo");

                UtilitarioComboBox.PopularComboBoxComEnum<Situacao>(combo, itemVazio);

                // With itemVazio, an empty entry comes first, which is why the joined text starts
                // with a bar.
                Assert.Equal(itens, string.Join("|", combo.Items.Cast<object>()));
            }
        }
    }
}
