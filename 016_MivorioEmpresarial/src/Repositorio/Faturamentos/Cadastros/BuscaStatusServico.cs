using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Faturamento;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.Cadastros
{
    /// <summary>Order statuses (TBL_STATUS_GLOBAL).</summary>
    public class BuscaStatusServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscaStatusServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The status of a pending order: the first one neither finishing, lost nor of quotes.</summary>
        public StatusGlobal BuscarStatusPendente()
        {
            return _contexto.GetTable<StatusGlobal>().Where(x => !x.Finalizacao && !x.Perdido && !x.Orcamento).OrderBy(x => x.Codigo).FirstOrDefault();
        }

        /// <summary>The status of a cancelled (lost) order.</summary>
        public StatusGlobal BuscarStatusCancelado()
        {
            return _contexto.GetTable<StatusGlobal>().Where(x => x.Perdido && !x.Orcamento).OrderBy(x => x.Codigo).FirstOrDefault();
        }
    }
}
