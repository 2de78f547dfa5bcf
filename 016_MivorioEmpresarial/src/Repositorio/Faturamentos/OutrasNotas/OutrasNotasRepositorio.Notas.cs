/*
 * Reads a note's header and its items, deletes one item and writes an item's observation. Each
 * method opens its own BancoContexto in a using block and disposes it before returning, so no
 * connection or transaction is shared between calls and a failure in one call leaves earlier
 * writes in place. Items are addressed by the pair CD_NOTA and CD_ITEM, and deletion also requires
 * CD_MATERIAL to match.
 */
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Faturamento.OutrasNotas;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
{
    /// <summary>The other notes' headers and items as the import, sales-note generation and item screens read and change them.</summary>
    public partial class OutrasNotasRepositorio
    {
        /// <summary>The note (TBL_NOTAS_EMITIDAS), or null.</summary>
        public Entities.Faturamento.OutrasNotas.OutrasNotas ObterNotas(int codigoNota)
        {
            // Each column is aliased to the entity's property name, so a renamed property needs
            // its alias changed here too; FirstOrDefault gives null when no row has that CD_NOTA.
            using (var contexto = new BancoContexto())
                return contexto.Consultar<Entities.Faturamento.OutrasNotas.OutrasNotas>(
                    "SELECT CD_NOTA AS Codigo, CD_EMPRESA AS CodigoEmpresa, CD_FILIAL AS CodigoFilial, CD_ENTIDADE AS CodigoEntidade, " +
                    "CD_FORMA_PAGAMENTO AS CodigoFormaPagamento, CD_CARTEIRA AS CodigoCarteira, CD_TIPO_DOCUMENTO AS CodigoTipoDocumento, " +
                    "CD_VENDEDOR AS CodigoVendedor, NR_CHAVE_NFE AS ChaveNfe, VL_TOTAL AS Valor FROM TBL_NOTAS_EMITIDAS WHERE CD_NOTA = @nota",
                    new DataParameter("nota", codigoNota)).FirstOrDefault();
        }

        /// <summary>The note's items (TBL_NOTAS_EMITIDAS_ITENS), in item order.</summary>
        public List<OutrasNotasItem> ObterNotasItem(int codigoNota)
        {
            // CD_ID comes back as Codigo, the row's own id, while CD_ITEM comes back as
            // CodigoItem, the item's number within the note; CD_NOTA lands in CodigoLancamento.
            using (var contexto = new BancoContexto())
                return contexto.Consultar<OutrasNotasItem>(
                    "SELECT CD_ID AS Codigo, CD_ITEM AS CodigoItem, CD_NOTA AS CodigoLancamento, CD_CME AS CodigoCme, CD_MATERIAL AS CodigoMaterial " +
                    "FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = @nota ORDER BY CD_ITEM",
                    new DataParameter("nota", codigoNota));
        }

        /// <summary>Removes the note's item of that material.</summary>
        public void RemoverItemOutrasNotas(int codigoNota, int codigoItem, int codigoMaterial)
        {
            // All three keys must match, so a material code that differs from the item's stored
            // material deletes nothing and raises no error.
            using (var contexto = new BancoContexto())
                contexto.Execute("DELETE FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = @nota AND CD_ITEM = @item AND CD_MATERIAL = @material",
                    new DataParameter("nota", codigoNota), new DataParameter("item", codigoItem), new DataParameter("material", codigoMaterial));
        }

        /// <summary>Writes the item's observation (DS_OBS), as the serial-number entry completes it.</summary>
        public void AtualizarObservacaoItem(int codigoItem, int codigoNota, string observacao)
        {
            // The parameter order is item then note, the reverse of the other methods here, so
            // callers must pass codigoItem first; a pair with no row changes nothing.
            using (var contexto = new BancoContexto())
                contexto.Execute("UPDATE TBL_NOTAS_EMITIDAS_ITENS SET DS_OBS = @observacao WHERE CD_NOTA = @nota AND CD_ITEM = @item",
                    new DataParameter("observacao", observacao), new DataParameter("nota", codigoNota), new DataParameter("item", codigoItem));
        }
    }
}
