using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.OutrasNotas;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
{
    /// <summary>The import and export data of the other notes.</summary>
    public partial class BuscarOutrasNotasServico
    {
        /// <summary>The note's import information (TBL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO), the first recorded; null when it has none.</summary>
        public OutrasNotasInformacoesImportacao BuscarInformacaoImportacao(int codigoNota)
        {
            return _contexto.GetTable<OutrasNotasInformacoesImportacao>().Where(i => i.CodigoNota == codigoNota).OrderBy(i => i.CodigoItem).FirstOrDefault();
        }

        /// <summary>The note's export items (TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO), by note item and item; none when it has none.</summary>
        public List<OutrasNotasItemExportacao> BuscarOutrasNotasItensExportacao(int codigoNota)
        {
            return _contexto.GetTable<OutrasNotasItemExportacao>().Where(i => i.CodigoNota == codigoNota).OrderBy(i => i.CodigoItemNf).ThenBy(i => i.CodigoItem).ToList();
        }

        /// <summary>The import declaration (TBL_DECLARACAO_IMPORTACAO) of the code, of the branch (the table has no company column); null when none.</summary>
        public DeclaracaoImportacao ObterDeclaracaoImportacao(int? codigoDeclaracao, int codigoEmpresa, int codigoFilial)
        {
            if (codigoDeclaracao == null)
                return null;
            return _contexto.GetTable<DeclaracaoImportacao>().FirstOrDefault(d => d.Codigo == codigoDeclaracao && d.CodigoFilial == codigoFilial);
        }
    }
}
