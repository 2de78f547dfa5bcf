using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Entregas
{
    /// <summary>
    /// #847
    /// </summary>
    public class Entrega
    {
        /// <summary>
        /// Sem data definida. Obrigatório se informado.
        /// </summary>
        public SemData SemData { get; set; }

        /// <summary>
        /// Com data definida. Obrigatório se informado.
        /// </summary>
        public ComData ComData { get; set; }

        /// <summary>
        /// No período. Obrigatório se informado.
        /// </summary>
        public NoPeriodo NoPeriodo { get; set; }

        /// <summary>
        /// Sem hora definida. Obrigatório se informado.
        /// </summary>
        public SemHora SemHora { get; set; }

        /// <summary>
        /// Com hora definida. Obrigatório se informado.
        /// </summary>
        public ComHora ComHora { get; set; }

        /// <summary>
        /// No intervalo de tempo. Obrigatório se informado.
        /// </summary>
        public NoIntervalo NoIntervalo { get; set; }

        /// <summary>
        /// Each schedule option starts as null. Per the member comments, each one becomes required
        /// only once it is provided.
        /// </summary>
        public Entrega()
        {

        }

    }
}
