using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaEntrada
{
    /// <summary>
    /// Holds only the context; it builds no records.
    /// </summary>
    public class BuscarDuplicataApagarServico
    {

        private readonly BancoContextoBase _contexto;

        public BuscarDuplicataApagarServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

    }
}
