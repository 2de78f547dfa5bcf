using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
{
    /// <summary>The other issued notes (TBL_NOTAS_EMITIDAS) as the other-notes and import screens read them.</summary>
    public partial class BuscarOutrasNotasServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarOutrasNotasServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The note, or null.</summary>
        public OutrasNotasEmitidas BuscarOutrasNotas(long codigoNota)
        {
            return _contexto.GetTable<OutrasNotasEmitidas>().FirstOrDefault(n => n.Codigo == codigoNota);
        }

        /// <summary>Whether the AFRMM (marine freight surcharge) goes into the note's total: an item's nature (TBL_CME) has X_AFRMM_TOTAL_NF set.</summary>
        public bool SomarAfrmmTotalNotaFiscal(int codigoNota)
        {
            return _contexto.Query<int>(
                "SELECT COUNT(*) FROM TBL_NOTAS_EMITIDAS_ITENS I INNER JOIN TBL_CME C ON C.CD_CME = I.CD_CME WHERE I.CD_NOTA = @nota AND C.X_AFRMM_TOTAL_NF = @sim",
                new DataParameter("nota", codigoNota), new DataParameter("sim", true)).First() > 0;
        }
    }
}
