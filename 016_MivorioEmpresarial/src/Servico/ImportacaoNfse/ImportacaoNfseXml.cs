/*
 * Parses NFS-e XML by local tag name, ignoring namespaces and case, so differently rooted layouts
 * read alike. Valor tries alternative tag names in order and Digitos strips formatting from
 * documents. Ler yields one NfseLida per InfNfse element, each with a single service line.
 * Entidade matches a digits-only document against TBL_ENTIDADES, ignoring the stored punctuation.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Servico.ImportacaoNfse
{
    /// <summary>One NFS-e read from an XML file (the ABRASF tags, by local name): its number and check code, issuer, taker, date, value and services.</summary>
    internal class NfseLida
    {
        /// <summary>
        /// Built in Ler as issuer digits, number and check code joined by hyphens.
        /// </summary>
        public string Chave { get; set; }
        public string Numero { get; set; }
        public string CnpjPrestador { get; set; }
        public string NomePrestador { get; set; }
        /// <summary>
        /// Digits only; "" when the XML has no taker element.
        /// </summary>
        public string CnpjTomador { get; set; }
        public string NomeTomador { get; set; }
        public DateTime? DataEmissao { get; set; }
        public decimal Valor { get; set; }
        public string InscricaoMunicipal { get; set; }
        public string Endereco { get; set; }
        public string EnderecoNumero { get; set; }
        public string Complemento { get; set; }
        public string Bairro { get; set; }
        public string Cep { get; set; }
        public string Email { get; set; }
        /// <summary>
        /// Ler always adds exactly one entry, carrying the note's whole value.
        /// </summary>
        public List<(string Codigo, string Descricao, decimal Valor)> Servicos { get; } = new List<(string, string, decimal)>();
    }

    /// <summary>The NFS-e XML files of a folder, read by the ABRASF tags whatever the city's layout names its root.</summary>
    internal static class ImportacaoNfseXml
    {
        /// <summary>
        /// Returns the trimmed text of the first descendant matching the first name that exists, or
        /// null. A null parent gives null.
        /// </summary>
        private static string Valor(XElement pai, params string[] nomes)
        {
            foreach (var nome in nomes)
            {
                // Searches every descendant in document order, so a name used at several depths,
                // such as Numero, takes the first element met.
                var elemento = pai?.Descendants().FirstOrDefault(e => e.Name.LocalName.Equals(nome, StringComparison.OrdinalIgnoreCase));
                if (elemento != null)
                    return elemento.Value.Trim();
            }
            return null;
        }

        /// <summary>
        /// Uses the invariant culture, so "150.00" gives 150. Text that doesn't parse, or null,
        /// gives 0.
        /// </summary>
        private static decimal Numero(string texto) => decimal.TryParse(texto, NumberStyles.Any, CultureInfo.InvariantCulture, out var v) ? v : 0m;

        /// <summary>
        /// "12.345.678/0001-99" gives "12345678000199"; null gives "".
        /// </summary>
        private static string Digitos(string texto) => new string((texto ?? "").Where(char.IsDigit).ToArray());

        public static List<NfseLida> Ler(string pasta)
        {
            var notas = new List<NfseLida>();
            // Only .xml files directly in the folder are read, not subfolders.
            foreach (var arquivo in Directory.GetFiles(pasta, "*.xml"))
            {
                var documento = XDocument.Load(arquivo);
                // A batch file with several InfNfse elements yields one note per element.
                var infs = documento.Descendants().Where(e => e.Name.LocalName.Equals("InfNfse", StringComparison.OrdinalIgnoreCase)).ToList();
                // Without any InfNfse element, the whole root is read as a single note.
                if (infs.Count == 0 && documento.Root != null)
                    infs.Add(documento.Root);
                foreach (var inf in infs)
                {
                    // Takes the first element whose name starts with Prestador or Tomador. Valor
                    // then searches inside it, so wrapper and inner elements both work.
                    var prestador = inf.Descendants().FirstOrDefault(e => e.Name.LocalName.StartsWith("Prestador", StringComparison.OrdinalIgnoreCase));
                    var tomador = inf.Descendants().FirstOrDefault(e => e.Name.LocalName.StartsWith("Tomador", StringComparison.OrdinalIgnoreCase));
                    var numero = Valor(inf, "Numero", "NumeroNfse", "nNFSe");
                    // Address fields come from the taker, or from the issuer when the file has no
                    // taker.
                    var parte = tomador ?? prestador;
                    // DataEmissao stays null when the date text doesn't parse, and Valor becomes 0
                    // when the value is missing.
                    var nota = new NfseLida
                    {
                        Numero = numero,
                        Chave = $"{Digitos(Valor(prestador, "Cnpj", "Cpf"))}-{numero}-{Valor(inf, "CodigoVerificacao")}",
                        CnpjPrestador = Digitos(Valor(prestador, "Cnpj", "Cpf")),
                        NomePrestador = Valor(prestador, "RazaoSocial", "xNome"),
                        CnpjTomador = Digitos(Valor(tomador, "Cnpj", "Cpf")),
                        NomeTomador = Valor(tomador, "RazaoSocial", "xNome"),
                        DataEmissao = DateTime.TryParse(Valor(inf, "DataEmissao", "dhEmi"), CultureInfo.InvariantCulture, DateTimeStyles.None, out var data) ? data : (DateTime?)null,
                        Valor = Numero(Valor(inf, "ValorServicos", "vServ")),
                        InscricaoMunicipal = Valor(parte, "InscricaoMunicipal"),
                        Endereco = Valor(parte, "Endereco", "xLgr"),
                        EnderecoNumero = Valor(parte, "Numero", "nro"),
                        Complemento = Valor(parte, "Complemento", "xCpl"),
                        Bairro = Valor(parte, "Bairro", "xBairro"),
                        Cep = Digitos(Valor(parte, "Cep", "CEP")),
                        Email = Valor(parte, "Email")
                    };
                    // A missing code or description is stored as "" rather than null.
                    nota.Servicos.Add((Valor(inf, "ItemListaServico", "cTribNac") ?? "", Valor(inf, "Discriminacao", "xDescServ") ?? "", nota.Valor));
                    notas.Add(nota);
                }
            }
            return notas;
        }

        /// <summary>The entity of the CNPJ/CPF (TBL_ENTIDADES.NR_CPFCNPJ by its digits), or null.</summary>
        public static (int? Codigo, string Nome) Entidade(BancoContextoBase contexto, string documento)
        {
            // Avoids a query for an empty document, which is what Ler gives for a note without a
            // taker.
            if (string.IsNullOrEmpty(documento))
                return (null, null);
            // The stored number has its dots, slashes and hyphens removed, so "12.345.678/0001-99"
            // matches "12345678000199". TOP 1 keeps a single row when several match.
            var entidade = contexto.Query<EntidadeDocumento>(
                "SELECT TOP 1 CD_ENTIDADE AS Codigo, DS_ENTIDADE AS Nome FROM TBL_ENTIDADES WHERE REPLACE(REPLACE(REPLACE(NR_CPFCNPJ, '.', ''), '/', ''), '-', '') = @documento",
                new DataParameter("documento", documento)).FirstOrDefault();
            // When no row matches, both parts are null.
            return (entidade?.Codigo, entidade?.Nome);
        }

        /// <summary>
        /// Filled by the Codigo and Nome column aliases of the query above.
        /// </summary>
        internal class EntidadeDocumento
        {
            public int Codigo { get; set; }
            public string Nome { get; set; }
        }
    }
}
