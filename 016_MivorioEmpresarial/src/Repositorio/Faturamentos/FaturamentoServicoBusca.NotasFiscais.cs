using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>The invoice, its items and document types as the invoicing screens of 026 read them.</summary>
    public partial class FaturamentoServicoBusca
    {
        /// <summary>The sales invoice of the code, or null.</summary>
        public NotaFiscal ObterNotaFiscal(int codigoLancamento)
        {
            return _contexto.GetTable<NotaFiscal>().FirstOrDefault(x => x.Codigo == codigoLancamento);
        }

        /// <summary>The items of the sales invoice, in item order.</summary>
        public List<NotaFiscalItens> ObterNotasSaidaItens(int codigoLancamento)
        {
            return _contexto.GetTable<NotaFiscalItens>().Where(x => x.CodigoLancamento == codigoLancamento).OrderBy(x => x.CodigoItem).ToList();
        }

        /// <summary>The document type of the code (TBL_TIPO_DOCUMENTOS), or null.</summary>
        public TipoDocumento BuscarTipoDocumento(int codigoTipoDocumento)
        {
            return _contexto.GetTable<TipoDocumento>().FirstOrDefault(x => x.Codigo == codigoTipoDocumento);
        }
    }
}
