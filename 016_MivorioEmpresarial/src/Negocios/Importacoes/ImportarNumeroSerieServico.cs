/*
 * Reads serial numbers from a workbook's first column and inserts the ones an item does not yet
 * have into the serial table mapped to T. ImportarNumeroSerie resolves the table and its column
 * names through Tabelas, loads the item's existing serials, and gets the workbook's values from
 * LerNumerosSerie. LerNumerosSerie takes the workbook's parts from LerPartesPacote, which reads
 * the zip package itself, and then parses the sheet XML. All inserts run in one transaction, and
 * each insert computes its own sequence number in SQL.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Xml.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Importacoes
{
    /// <summary>
    /// Imports the serial numbers of a document item from a workbook (.xlsx: the first column of the first sheet, under a
    /// header row) into the serial-number table of T: an other note's items (TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE), a
    /// purchase note's items (TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE) or a production order's consumption
    /// (TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE), numbered as their screens number them.
    /// </summary>
    public class ImportarNumeroSerieServico<T> where T : class
    {
        /// <summary>Per table: the document's key column and the item quantity column the screen fills.</summary>
        private static readonly Dictionary<string, (string Documento, string Quantidade)> Tabelas =
            new Dictionary<string, (string, string)>(StringComparer.OrdinalIgnoreCase)
            {
                { "TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE", ("CD_NOTA", "NR_QUANTIDADE") },
                { "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE", ("CD_ENTRADA", "NR_QUANTIDADE_COMPRA") },
                { "TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE", ("CD_ENTRADA", "NR_QUANTIDADE_CONSUMO") },
            };

        private readonly string _arquivo;
        private readonly int _codigoLancamento;
        private readonly int _codigoProduto;
        private readonly int _codigoItem;
        private readonly int _codigoUsuario;
        private readonly decimal _quantidade;
        private readonly BancoContexto _contexto;

        public ImportarNumeroSerieServico(string arquivo, int codigoLancamento, int codigoProduto, int codigoItem, int codigoUsuario, decimal quantidade, BancoContexto contexto)
        {
            _arquivo = arquivo;
            _codigoLancamento = codigoLancamento;
            _codigoProduto = codigoProduto;
            _codigoItem = codigoItem;
            _codigoUsuario = codigoUsuario;
            _quantidade = quantidade;
            _contexto = contexto;
        }

        /// <summary>
        /// Writes the workbook's serials the item does not have yet. With a note item (itemNota greater than 0) each serial gets the
        /// next CD_ITEM of the document and note item (CD_ITEM_NF); without one, it stands on the item CD_ITEM with the next CD_ID.
        /// Throws when the item would end with more serials than its quantity.
        /// </summary>
        public void ImportarNumeroSerie(int itemNota)
        {
            // The table name comes from the linq2db mapping of T, not from a parameter, so T must
            // be an entity mapped to one of the three tables in Tabelas.
            var tabela = _contexto.MappingSchema.GetEntityDescriptor(typeof(T)).Name.Name;
            if (!Tabelas.TryGetValue(tabela, out var colunas))
                throw new InvalidOperationException($"Tabela de números de série não suportada: {tabela}.");

            // This filter is used both here and inside the INSERT's MAX subquery, so existing
            // serials and new sequence numbers are counted over the same document and item.
            var filtroItem = itemNota > 0 ? "CD_ITEM_NF = @itemNota" : "CD_ITEM = @item";
            var parametrosItem = new[] { new DataParameter("documento", _codigoLancamento), new DataParameter("item", _codigoItem), new DataParameter("itemNota", itemNota) };
            // Stored serials are trimmed and compared ignoring case, so a stored " ab1" matches
            // "AB1" from the workbook; null values are skipped.
            var existentes = new HashSet<string>(_contexto.Consultar<string>(
                $"SELECT DS_NR_SERIE FROM {tabela} WHERE {colunas.Documento} = @documento AND {filtroItem}", parametrosItem)
                .Where(x => x != null).Select(x => x.Trim()), StringComparer.OrdinalIgnoreCase);

            // For example, with stored {"A1"} and workbook values ["a1","B2","b2","C3"], "a1" is
            // dropped as already stored, and Distinct keeps "B2" and "C3", the first of each
            // case-insensitive pair.
            var novos = LerNumerosSerie(_arquivo).Where(x => !existentes.Contains(x)).Distinct(StringComparer.OrdinalIgnoreCase).ToList();
            // The total is checked before anything is written, so an over-quantity import writes
            // no rows. Example: 1 stored + 2 new = 3 against a quantity of 2.5 throws.
            if (existentes.Count + novos.Count > _quantidade)
                throw new InvalidOperationException(
                    $"A quantidade de números de série ({existentes.Count + novos.Count}) excede a quantidade do item ({_quantidade:N2}).");

            // For a note item, CD_ITEM is the running sequence and the note item goes into
            // CD_ITEM_NF. Otherwise CD_ID is the sequence and the item code goes into CD_ITEM.
            var sequencia = itemNota > 0 ? "CD_ITEM" : "CD_ID";
            var colunaItem = itemNota > 0 ? "CD_ITEM_NF" : "CD_ITEM";
            // If an insert throws, Commit is not reached and disposing the transaction rolls back
            // the earlier inserts of this call.
            using (var transacao = _contexto.BeginTransaction())
            {
                foreach (var numeroSerie in novos)
                {
                    // The next sequence is MAX+1 taken at each insert, inside the same
                    // transaction, so it sees the rows already inserted. With a stored maximum of
                    // 3, two new serials get 4 and 5; with none stored they start at 1.
                    _contexto.Executar(
                        $"INSERT INTO {tabela} ({colunas.Documento}, {sequencia}, {colunaItem}, CD_MATERIAL, DS_MATERIAL, {colunas.Quantidade}, DS_NR_SERIE, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) " +
                        $"SELECT @documento, (SELECT ISNULL(MAX({sequencia}), 0) + 1 FROM {tabela} WHERE {colunas.Documento} = @documento AND {filtroItem}), " +
                        $"{(itemNota > 0 ? "@itemNota" : "@item")}, @material, (SELECT DS_MATERIAL FROM TBL_MATERIAIS WHERE CD_MATERIAL = @material), @quantidade, @serie, @usuario, @usuario, GETDATE(), GETDATE()",
                        new DataParameter("documento", _codigoLancamento), new DataParameter("item", _codigoItem), new DataParameter("itemNota", itemNota),
                        new DataParameter("material", _codigoProduto), new DataParameter("quantidade", _quantidade), new DataParameter("serie", numeroSerie),
                        new DataParameter("usuario", _codigoUsuario));
                }

                // Only reached after every new serial was inserted.
                transacao.Commit();
            }
        }

        /// <summary>The texts of the first column of the workbook's first sheet, below its header row, trimmed, blanks left out.</summary>
        private static List<string> LerNumerosSerie(string arquivo)
        {
            // The SpreadsheetML main namespace, which the sheet and shared-string elements use.
            XNamespace planilha = "http://schemas.openxmlformats.org/spreadsheetml/2006/main";
            var partes = LerPartesPacote(File.ReadAllBytes(arquivo));

            // Text cells usually point into sharedStrings.xml by index. Each si entry is the
            // concatenation of all its t elements, so formatted runs become one string. Without
            // that part the list is empty.
            var compartilhados = partes.TryGetValue("xl/sharedStrings.xml", out var textos)
                ? XDocument.Load(new MemoryStream(textos)).Root.Elements(planilha + "si").Select(si => string.Concat(si.Descendants(planilha + "t").Select(t => t.Value))).ToList()
                : new List<string>();

            // The sheet part is chosen by name: shortest first, then ordinal, so sheet2.xml comes
            // before sheet10.xml.
            var folha = partes.Keys.Where(k => k.StartsWith("xl/worksheets/sheet", StringComparison.OrdinalIgnoreCase))
                .OrderBy(k => k.Length).ThenBy(k => k).FirstOrDefault() ?? throw new InvalidDataException("O arquivo não possui planilha.");

            var numeros = new List<string>();
            // Skip(1) drops the first row element, taken as the header.
            foreach (var linha in XDocument.Load(new MemoryStream(partes[folha])).Descendants(planilha + "row").Skip(1))
            {
                // The column is found from the cell reference by stripping its digits: "A12" gives
                // "A", while "AA3" gives "AA" and does not match. A cell without r is taken as
                // column A.
                var celula = linha.Elements(planilha + "c").FirstOrDefault(c => ((string)c.Attribute("r") ?? "A").TrimEnd("0123456789".ToCharArray()) == "A");
                if (celula == null)
                    continue;
                var tipo = (string)celula.Attribute("t");
                // Inline strings keep their text in t elements; any other cell type has its raw
                // value in v.
                var valor = tipo == "inlineStr" ? string.Concat(celula.Descendants(planilha + "t").Select(t => t.Value)) : (string)celula.Element(planilha + "v");
                // A shared-string index past the end of the list leaves the raw index text as the
                // value. Numeric cells keep their v text as it is.
                if (tipo == "s" && int.TryParse(valor, out var indice) && indice < compartilhados.Count)
                    valor = compartilhados[indice];
                if (!string.IsNullOrWhiteSpace(valor))
                    numeros.Add(valor.Trim());
            }
            return numeros;
        }

        /// <summary>The parts of the workbook's zip package by name (from its central directory; stored or deflated parts).</summary>
        private static Dictionary<string, byte[]> LerPartesPacote(byte[] pacote)
        {
            // Scans backward from the last offset that can hold a 22-byte ZIP
            // end-of-central-directory record, looking for that record's signature.
            var fim = -1;
            for (var i = pacote.Length - 22; i >= 0 && fim < 0; i--)
                if (BitConverter.ToUInt32(pacote, i) == 0x06054b50)
                    fim = i;
            if (fim < 0)
                throw new InvalidDataException("O arquivo não é uma planilha .xlsx.");

            var partes = new Dictionary<string, byte[]>(StringComparer.OrdinalIgnoreCase);
            // In the end record, offset 10 holds the total number of central directory entries and
            // offset 16 holds where the directory starts.
            var total = BitConverter.ToUInt16(pacote, fim + 10);
            var posicao = (int)BitConverter.ToUInt32(pacote, fim + 16);
            for (var n = 0; n < total; n++)
            {
                // Central directory entry fields: method at 10, compressed size at 20, name, extra
                // and comment lengths at 28, 30 and 32, local header offset at 42, and the name
                // from 46.
                var metodo = BitConverter.ToUInt16(pacote, posicao + 10);
                var tamanhoCompactado = (int)BitConverter.ToUInt32(pacote, posicao + 20);
                var tamanhoNome = BitConverter.ToUInt16(pacote, posicao + 28);
                var tamanhoExtra = BitConverter.ToUInt16(pacote, posicao + 30);
                var tamanhoComentario = BitConverter.ToUInt16(pacote, posicao + 32);
                var local = (int)BitConverter.ToUInt32(pacote, posicao + 42);
                var nome = System.Text.Encoding.UTF8.GetString(pacote, posicao + 46, tamanhoNome);

                // The data begins after the 30-byte local header plus the local name and extra
                // lengths, which are read from the local header because they can differ from the
                // central entry's.
                var inicio = local + 30 + BitConverter.ToUInt16(pacote, local + 26) + BitConverter.ToUInt16(pacote, local + 28);
                using (var compactado = new MemoryStream(pacote, inicio, tamanhoCompactado))
                using (var conteudo = new MemoryStream())
                {
                    // Method 8 is deflate; any other method is copied as stored bytes.
                    if (metodo == 8)
                        using (var descompactado = new DeflateStream(compactado, CompressionMode.Decompress))
                            descompactado.CopyTo(conteudo);
                    else
                        compactado.CopyTo(conteudo);
                    partes[nome] = conteudo.ToArray();
                }

                // Moves on to the next central entry, whose size varies with its three
                // variable-length fields.
                posicao += 46 + tamanhoNome + tamanhoExtra + tamanhoComentario;
            }
            return partes;
        }
    }
}
