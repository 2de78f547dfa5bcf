using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Faturamento.Outras_Notas;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
{
    /// <summary>
    /// The other issued notes (TBL_NOTAS_EMITIDAS): their items (TBL_NOTAS_EMITIDAS_ITENS, by CD_NOTA), the serial
    /// numbers of their items (TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE, the screen's item being CD_ITEM_NF as in
    /// 026's own SQL) and their document types.
    /// </summary>
    public partial class OutrasNotasRepositorio
    {
        public OutrasNotasRepositorio()
        {
        }

        /// <summary>The callers hand in the program's repository; the rows are read through the data
        /// context on the program's connection entry.</summary>
        public OutrasNotasRepositorio(IRepositorioBase repositorio)
        {
        }

        /// <summary>The document type of the code (TBL_TIPO_DOCUMENTOS), or null.</summary>
        public TipoDocumento BuscarTipoDocumento(int codigoTipoDocumento)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<TipoDocumento>().FirstOrDefault(x => x.Codigo == codigoTipoDocumento);
        }

        /// <summary>How many items the note has.</summary>
        public int QuantidadeItens(int codigoNota)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int>("SELECT COUNT(*) FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = @nota", new DataParameter("nota", codigoNota)).First();
        }

        /// <summary>The serial numbers given to the note's item of that material.</summary>
        public List<OutrasNotasItensNumeroSerie> ObterOutrasNotasItensNumeroSerie(int codigoNota, int codigoMaterial, int codigoItem)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<OutrasNotasItensNumeroSerie>()
                               .Where(x => x.CodigoNota == codigoNota && x.CodigoMaterial == codigoMaterial && x.CodigoItemNf == codigoItem)
                               .OrderBy(x => x.CodigoItem).ToList();
        }

        /// <summary>Every serial number given to the note's items.</summary>
        public List<OutrasNotasItensNumeroSerie> ObterOutrasNotasItensNumeroSerie(int codigoNota)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<OutrasNotasItensNumeroSerie>().Where(x => x.CodigoNota == codigoNota).OrderBy(x => x.CodigoItemNf).ThenBy(x => x.CodigoItem).ToList();
        }

        /// <summary>Removes the serial numbers given to the note's item of that material.</summary>
        public void RemoverItensNumeroSerieOutrasNotas(int codigoNota, int codigoItem, int codigoMaterial)
        {
            using (var contexto = new BancoContexto())
                contexto.GetTable<OutrasNotasItensNumeroSerie>()
                        .Where(x => x.CodigoNota == codigoNota && x.CodigoItemNf == codigoItem && x.CodigoMaterial == codigoMaterial)
                        .Delete();
        }
    }
}
