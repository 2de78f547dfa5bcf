using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.Entidades;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using Mivorio.Empresarial.Dominio.ObjetosDeValor.TimeSheet;
using Entidades = Mivorio.Empresarial.Dominio.Entidades.TimeSheet;

namespace Mivorio.Empresarial.Servico.TimeSheet
{
    /// <summary>
    /// Time-sheet entries: read (with their history's description), saved and deleted; whether an
    /// entry's date lies in an open period; whether a contract has hour details.
    /// </summary>
    public class Timesheet : ServicoCadastro<Entidades.TimeSheet>
    {
        public override Entidades.TimeSheet Buscar(int? codigo)
        {
            var registro = base.Buscar(codigo);
            if (registro?.idHistorico != null)
                using (var contexto = AbrirContexto())
                    registro.dsHistorico = contexto.BuscarUmRegistro<Entidades.Historico>(h => h.id == registro.idHistorico)?.dsDescricao;
            return registro;
        }

        /// <summary>
        /// True when the date is in no closed period, so an entry of that date may be saved or edited.
        /// </summary>
        public bool validarLancamentoFechado(DateTime data)
        {
            var dia = data.Date;
            using (var contexto = AbrirContexto())
                return !contexto.ObterTabela<Entidades.FechamentoPeriodo>().Any(f => f.dtInicial <= dia && f.dtFinal >= dia);
        }

        /// <summary>The employee's entries of the day in the company and branch, by start time.</summary>
        public List<Entidades.TimeSheet> BuscarLancamentosFuncionario(int cdEmpresa, int cdFilial, int cdFuncionario, DateTime data)
        {
            var dia = data.Date;
            var seguinte = dia.AddDays(1);
            using (var contexto = AbrirContexto())
                return contexto.ObterTabela<Entidades.TimeSheet>()
                    .Where(t => t.cdEmpresa == cdEmpresa && t.cdFilial == cdFilial && t.cdFuncionario == cdFuncionario && t.data >= dia && t.data < seguinte)
                    .OrderBy(t => t.hrInicio).ToList();
        }

        /// <summary>The billable entries of the filter's company and branch, contract, client and period.</summary>
        public List<Entidades.TimeSheet> BuscarLancamentosFaturar(FiltroFaturamentoContratos filtro)
        {
            using (var contexto = AbrirContexto())
            {
                var consulta = contexto.ObterTabela<Entidades.TimeSheet>().Where(t => t.cdEmpresa == filtro.cdEmpresa && t.cdFilial == filtro.cdFilial && t.xFaturarHoras);
                if (filtro.cdContrato != null)
                    consulta = consulta.Where(t => t.cdContrato == filtro.cdContrato);
                if (filtro.cdEntidade != null)
                    consulta = consulta.Where(t => contexto.ObterTabela<Contrato>().Any(c => c.cdContrato == t.cdContrato && c.cdEntidade == filtro.cdEntidade));
                if (filtro.dtInicial != null)
                    consulta = consulta.Where(t => t.data >= filtro.dtInicial.Value.Date);
                if (filtro.dtFinal != null)
                    consulta = consulta.Where(t => t.data < filtro.dtFinal.Value.Date.AddDays(1));
                return consulta.OrderBy(t => t.data).ThenBy(t => t.hrInicio).ToList();
            }
        }

        /// <summary>True when the user may change the billing flag that an hour detail or an edit fixed: admins only.</summary>
        public bool permiteAlterarFaturamento(PermissaoUsuario permissoes)
        {
            return permissoes != null && permissoes.xAdmin;
        }

        /// <summary>The contract's billing default: contracts with fixed values are not billed.</summary>
        public bool faturarContratoPorPadrao(int cdContrato)
        {
            return new ContratoGestaoValorFixo().Count(cdContrato) == 0;
        }

        /// <summary>The billing flag an hour detail sets (nrFaturarHoras): null to ask (0), false (2), true otherwise.</summary>
        public bool? faturarDetalhamento(int nrFaturarHoras)
        {
            return nrFaturarHoras == 0 ? (bool?)null : nrFaturarHoras != 2;
        }

        /// <summary>True when the contract has hour details registered.</summary>
        public bool verificarHorasContrato(int cdContrato)
        {
            using (var contexto = AbrirContexto())
                return contexto.ObterTabela<Entidades.ContratoDetalhamentoHoras>().Any(d => d.idContrato == cdContrato);
        }
    }
}
