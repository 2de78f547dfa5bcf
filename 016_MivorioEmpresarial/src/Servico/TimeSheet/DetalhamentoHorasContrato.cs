using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.Dominio.Entidades.TimeSheet;

namespace Mivorio.Empresarial.Servico.TimeSheet
{
    /// <summary>
    /// The hour details of the contracts (value of each kind of hours on a contract).
    /// </summary>
    public class DetalhamentoHorasContrato : ServicoCadastro<ContratoDetalhamentoHoras>
    {
        /// <summary>The contract's hour details, with the description of each kind of hours.</summary>
        public List<ContratoDetalhamentoHoras> BuscarPorContrato(int cdContrato)
        {
            using (var contexto = AbrirContexto())
            {
                var detalhamentos = contexto.ObterTabela<ContratoDetalhamentoHoras>().Where(d => d.idContrato == cdContrato).OrderBy(d => d.id).ToList();
                var horas = contexto.ObterTabela<Dominio.Entidades.TimeSheet.HorasContrato>().ToList();
                foreach (var detalhamento in detalhamentos)
                    detalhamento.dsHorasContrato = horas.FirstOrDefault(h => h.id == detalhamento.idHorasContrato)?.dsDescricao;
                return detalhamentos;
            }
        }

        /// <summary>The contract's default hour detail, or null when it has none.</summary>
        public ContratoDetalhamentoHoras BuscarPorIDContratoHoraPadrao(int cdContrato)
        {
            using (var contexto = AbrirContexto())
                return contexto.ObterTabela<ContratoDetalhamentoHoras>().Where(d => d.idContrato == cdContrato && d.xPadrao).OrderBy(d => d.id).FirstOrDefault();
        }
    }
}
