/*
 * Rebuilds the DANFE print rows of one note for a user and entry from an XML document. The method
 * first deletes that pair's rows from both temporary tables, then inserts one header row and one
 * row for each item element. Elements are found by local name anywhere below the given parent, so
 * XML namespaces do not matter and the first match wins. It works on the injected context, or on
 * one it creates and disposes itself.
 */
using System.Globalization;
using System.Linq;
using System.Xml.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Enumerador;

namespace Mivorio.Empresarial.Negocios.ReimpressaoDanfe
{
    /// <summary>
    /// The DANFE print rows of a note rebuilt from its stored XML (TMP_NFE_DANFE and TMP_NFE_DANFE_PRODUTOS_SERVICOS, by user and entry): the
    /// number, issuer, recipient and key, and each item's product, unit, quantity and values.
    /// </summary>
    public class ReimpressaoDanfeServico
    {
        private readonly IRepositorioBase _repositorio;
        /// <summary>
        /// May be null. In that case the method opens its own context for each call.
        /// </summary>
        private readonly BancoContextoBase _contexto;
        private readonly TipoNota _tipoNota;

        public ReimpressaoDanfeServico(IRepositorioBase repositorio, BancoContextoBase contexto, TipoNota tipoNota)
        {
            _repositorio = repositorio;
            _contexto = contexto;
            _tipoNota = tipoNota;
        }

        public void GeraDadosDanfeAtravesXml(XDocument xml, int codigoLancamento, int codigoUsuario)
        {
            // Returns the text of the first descendant with this local name, or null when the
            // parent or the element is missing. With raiz as the parent it searches the whole
            // document.
            string Valor(XElement pai, string nome) => pai?.Descendants().FirstOrDefault(e => e.Name.LocalName == nome)?.Value;
            // Parses with the invariant culture, so "12.50" gives 12.50 and "1,234.5" gives
            // 1234.5. A missing or unparseable value gives 0.
            decimal Numero(XElement pai, string nome) => decimal.TryParse(Valor(pai, nome), NumberStyles.Any, CultureInfo.InvariantCulture, out var v) ? v : 0m;
            var raiz = xml.Root;
            var emitente = raiz?.Descendants().FirstOrDefault(e => e.Name.LocalName == "emit");
            var destinatario = raiz?.Descendants().FirstOrDefault(e => e.Name.LocalName == "dest");
            // Takes the Id attribute of the first element whose name starts with "inf" and that
            // has an Id. It keeps only the digits, so "NFe123" becomes "123". The key is empty
            // when no such element exists.
            var chave = ((string)raiz?.Descendants().FirstOrDefault(e => e.Name.LocalName.StartsWith("inf") && e.Attribute("Id") != null)?.Attribute("Id") ?? "");
            chave = new string(chave.Where(char.IsDigit).ToArray());

            // When a context is created here, only this call owns it.
            var contexto = _contexto ?? new BancoContexto();
            try
            {
                var usuario = new DataParameter("usuario", codigoUsuario);
                var lancamento = new DataParameter("lancamento", codigoLancamento);
                // Deleting first makes a rerun for the same user and entry replace the rows
                // instead of duplicating them.
                contexto.Execute("DELETE FROM TMP_NFE_DANFE WHERE CD_USUARIO = @usuario AND CD_LANCAMENTO = @lancamento", usuario, lancamento);
                contexto.Execute("DELETE FROM TMP_NFE_DANFE_PRODUTOS_SERVICOS WHERE CD_USUARIO = @usuario AND CD_LANCAMENTO = @lancamento", usuario, lancamento);
                // The number is taken from nNF, then nNFSe, then Numero. It is null when none of
                // them exists.
                contexto.Execute("INSERT INTO TMP_NFE_DANFE (CD_USUARIO, CD_LANCAMENTO, NR_DOCUMENTO, DS_EMITENTE, DS_CLIENTE, NR_CHAVE_NFE) VALUES (@usuario, @lancamento, @numero, @emitente, @cliente, @chave)",
                    usuario, lancamento, new DataParameter("numero", Valor(raiz, "nNF") ?? Valor(raiz, "nNFSe") ?? Valor(raiz, "Numero")),
                    new DataParameter("emitente", Valor(emitente, "xNome")), new DataParameter("cliente", Valor(destinatario, "xNome")), new DataParameter("chave", chave));
                // The counter is pre-incremented, so items are numbered 1, 2, 3 in document order.
                var item = 0;
                // A null root gives an empty sequence, so only the header row is written.
                foreach (var det in raiz?.Descendants().Where(e => e.Name.LocalName == "det") ?? Enumerable.Empty<XElement>())
                    contexto.Execute("INSERT INTO TMP_NFE_DANFE_PRODUTOS_SERVICOS (CD_USUARIO, CD_LANCAMENTO, CD_ITEM, NR_CODIGO_PRODUTO_NFE, CD_NCM, DS_CFOP, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL) " +
                        "VALUES (@usuario, @lancamento, @item, @codigo, @ncm, @cfop, @material, @unidade, @quantidade, @unitario, @total)",
                        usuario, lancamento, new DataParameter("item", ++item), new DataParameter("codigo", Valor(det, "cProd")), new DataParameter("ncm", Valor(det, "NCM")),
                        new DataParameter("cfop", Valor(det, "CFOP")), new DataParameter("material", Valor(det, "xProd")), new DataParameter("unidade", Valor(det, "uCom")),
                        new DataParameter("quantidade", Numero(det, "qCom")), new DataParameter("unitario", Numero(det, "vUnCom")), new DataParameter("total", Numero(det, "vProd")));
            }
            finally
            {
                // Disposes only a context created by this call; an injected one stays open for its
                // owner.
                if (_contexto == null)
                    contexto.Dispose();
            }
        }
    }
}
