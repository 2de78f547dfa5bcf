/*
 * Tests importing serial numbers from a spreadsheet into a note item's serial table. Each test
 * instance writes its own minimal xlsx to a temp file, which Dispose deletes. Servico builds the
 * generic service over that file for a given item and quantity with user 9, and Gravados reads
 * back only the rows that carry a user. The tests cover reading and deduplicating cells, numbering
 * new rows with and without a note item, the all-or-nothing quantity check, and refusing a type
 * without serials or a file that is not a zip package.
 */
using System;
using System.IO;
using System.IO.Compression;
using System.Text;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Entities.Faturamento.Outras_Notas;
using Mivorio.Empresarial.Negocios.Importacoes;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.Regras026
{
    [Collection(BancoDadosColecao.Nome)]
    public class ImportarNumeroSerieServicoTests : IDisposable
    {
        /// <summary>
        /// A fresh name per instance, and xUnit creates a new instance for each test, so tests
        /// never share a workbook.
        /// </summary>
        private readonly string _planilha = Path.Combine(Path.GetTempPath(), "numeros-serie-" + Guid.NewGuid().ToString("N") + ".xlsx");

        public ImportarNumeroSerieServicoTests(BancoDadosFixture banco)
        {
            BancoRegras026.Preparar(banco);
            // Note item 3 holds SN-001 as item 1 and SN-900 as item 2. Item 2 holds SN-900 and
            // SN-500, whose CD_ID 8207 is the highest. None of these rows has a user, which keeps
            // them out of Gravados.
            BancoServicos.Executar(@"
INSERT INTO TBL_MATERIAIS (CD_MATERIAL, DS_MATERIAL) VALUES (8201, 'Rifle');
INSERT INTO TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE (CD_NOTA, CD_ID, CD_ITEM, CD_ITEM_NF, CD_MATERIAL, DS_NR_SERIE) VALUES
    (8201, 8201, 1, 3, 8201, 'SN-001'), (8201, 8202, 2, 3, 8201, 'SN-900'), (8201, 8207, 2, 0, 8201, 'SN-500');");
            // First column of the first sheet under its header: shared strings, an inline string, a number, blanks, a repeat in other case.
            EscreverPlanilha(_planilha,
                "<row r=\"1\"><c r=\"A1\" t=\"s\"><v>0</v></c></row>" +
                "<row r=\"2\"><c r=\"A2\" t=\"s\"><v>1</v></c><c r=\"B2\" t=\"s\"><v>4</v></c></row>" +
                "<row r=\"3\"><c r=\"A3\" t=\"inlineStr\"><is><t> sn-002 </t></is></c></row>" +
                "<row r=\"4\"><c r=\"B4\" t=\"s\"><v>4</v></c></row>" +
                "<row r=\"5\"><c r=\"A5\"><v>12345</v></c></row>" +
                "<row r=\"6\"><c r=\"A6\" t=\"s\"><v>2</v></c></row>" +
                "<row r=\"7\"><c r=\"A7\" t=\"s\"><v>3</v></c></row>",
                "Número de série", "SN-001", "Sn-002", "   ", "outra coluna");
        }

        public void Dispose()
        {
            File.Delete(_planilha);
        }

        /// <summary>
        /// Writes only content types, two worksheets and a shared-string table whose entries are
        /// indexed in the order given, so a shared-string cell holding 1 means the second text.
        /// sheet2 is written before sheet1 and holds OUTRA, so reading the first zip entry instead
        /// of sheet1 would change the imported serials.
        /// </summary>
        private static void EscreverPlanilha(string arquivo, string linhas, params string[] textos)
        {
            const string ns = "http://schemas.openxmlformats.org/spreadsheetml/2006/main";
            var compartilhados = new StringBuilder($"<sst xmlns=\"{ns}\">");
            foreach (var texto in textos)
                compartilhados.Append("<si><t xml:space=\"preserve\">").Append(texto).Append("</t></si>");
            compartilhados.Append("</sst>");

            using (var zip = ZipFile.Open(arquivo, ZipArchiveMode.Create))
            {
                void Parte(string nome, string conteudo, CompressionLevel nivel)
                {
                    using (var escritor = new StreamWriter(zip.CreateEntry(nome, nivel).Open(), new UTF8Encoding(false)))
                        escritor.Write(conteudo);
                }
                Parte("[Content_Types].xml", "<Types xmlns=\"http://schemas.openxmlformats.org/package/2006/content-types\"/>", CompressionLevel.Optimal);
                Parte("xl/worksheets/sheet2.xml", $"<worksheet xmlns=\"{ns}\"><sheetData><row r=\"1\"/><row r=\"2\"><c r=\"A2\" t=\"inlineStr\"><is><t>OUTRA</t></is></c></row></sheetData></worksheet>", CompressionLevel.Optimal);
                Parte("xl/worksheets/sheet1.xml", $"<worksheet xmlns=\"{ns}\"><sheetData>{linhas}</sheetData></worksheet>", CompressionLevel.Optimal);
                // The shared strings are stored uncompressed while the other parts are deflated,
                // so the reader meets both kinds of entry.
                Parte("xl/sharedStrings.xml", compartilhados.ToString(), CompressionLevel.NoCompression);
            }
        }

        private ImportarNumeroSerieServico<T> Servico<T>(int item, decimal quantidade) where T : class
            => new ImportarNumeroSerieServico<T>(_planilha, 8201, 8201, item, 9, quantidade, new BancoContexto());

        /// <summary>The serials the service wrote (with their CD_ID when it numbered them; else the table gives it).</summary>
        private static string[] Gravados(bool comId = false) => BancoRegras026.Ler<string>(
            $"SELECT DS_NR_SERIE || ' id=' || {(comId ? "CD_ID::TEXT" : "'-'")} || ' item=' || CD_ITEM || ' nf=' || CD_ITEM_NF || ' ' || " +
            "COALESCE(DS_MATERIAL, '-') || ' ' || COALESCE(NR_QUANTIDADE::TEXT, '-') || ' ' || COALESCE(CD_USUARIO::TEXT, '-') " +
            "FROM TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE WHERE CD_NOTA = 8201 AND CD_USUARIO IS NOT NULL ORDER BY 1").ToArray();

        [Fact]
        public void ComItemDaNotaGravaOsNumerosNovosNumeradosPorItem()
        {
            // Note item 3 already has items 1 and 2, so the new serials are numbered 3 and 4 in
            // sheet order. sn-002 comes from row 3, trimmed, with its case variant in row 6
            // dropped; 12345 comes from row 5. Each new row gets quantity 4 and the material's
            // description.
            Servico<OutrasNotasItensNumeroSerie>(5, 4m).ImportarNumeroSerie(3);

            // SN-001 is the note item's already; sn-002 and Sn-002 are one; the number cell counts.
            Assert.Equal(new[] { "12345 id=- item=4 nf=3 Rifle 4.0000 9", "sn-002 id=- item=3 nf=3 Rifle 4.0000 9" }, Gravados());
        }

        [Fact]
        public void SemItemDaNotaGravaNoItemComONumeroSeguinte()
        {
            // Item 2's highest CD_ID is 8207, so the three new serials take 8208 to 8210 in sheet
            // order: SN-001, sn-002, then 12345.
            Servico<OutrasNotasItensNumeroSerie>(2, 5m).ImportarNumeroSerie(0);

            // On item 2 (SN-900, SN-500 there already): SN-001 too is new to it; the next CD_ID of the item's serials.
            Assert.Equal(new[] { "12345 id=8210 item=2 nf=0 Rifle 5.0000 9", "SN-001 id=8208 item=2 nf=0 Rifle 5.0000 9", "sn-002 id=8209 item=2 nf=0 Rifle 5.0000 9" },
                Gravados(comId: true));
        }

        [Theory]
        [InlineData(3, 3.99)] // 2 existing + 2 new on the note item
        [InlineData(0, 4)]    // 2 existing + 3 new on item 2
        public void MaisNumerosQueAQuantidadeDoItemNaoGravaNenhum(int itemNota, double quantidade)
        {
            // The count in the message is existing plus new serials: 2 plus 2 on note item 3, and
            // 2 plus 3 on item 2. Each total is above the quantity. Gravados then finds nothing,
            // so none of the valid serials was written either.
            var erro = Assert.Throws<InvalidOperationException>(() => Servico<OutrasNotasItensNumeroSerie>(2, (decimal)quantidade).ImportarNumeroSerie(itemNota));

            Assert.StartsWith($"A quantidade de números de série ({(itemNota > 0 ? 4 : 5)}) excede a quantidade do item", erro.Message);
            Assert.Empty(Gravados());
        }

        [Fact]
        public void TabelaSemNumerosDeSerieOuArquivoQueNaoEhPlanilhaSaoRecusados()
        {
            // Estado is not a serial-number row type, so the service refuses it.
            Assert.Throws<InvalidOperationException>(() => Servico<Estado>(1, 1m).ImportarNumeroSerie(1));

            // Overwrites the workbook with plain text, which is not a zip package.
            File.WriteAllText(_planilha, "SN-001;SN-002");
            Assert.Throws<InvalidDataException>(() => Servico<OutrasNotasItensNumeroSerie>(1, 10m).ImportarNumeroSerie(1));
        }
    }
}
