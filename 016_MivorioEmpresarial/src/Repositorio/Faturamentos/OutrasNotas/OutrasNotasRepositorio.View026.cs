using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.Entidades;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
{
    public partial class OutrasNotasRepositorio
    {
        /// <summary>The note as the other notes' view (SEL_NOTAS_EMITIDAS) shows it, or null.</summary>
        public NotasEmitidasView ObterViewOutrasNotas(int codigoNota)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<NotasEmitidasView>().FirstOrDefault(n => n.Codigo == codigoNota);
        }
    }
}
