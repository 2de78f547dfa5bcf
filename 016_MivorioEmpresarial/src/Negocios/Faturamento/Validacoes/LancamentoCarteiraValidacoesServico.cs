using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Negocios.Faturamento.Validacoes
{
    /// <summary>The wallet checks of a sale the counter-quote screen builds on the repository; it calls none of its members.</summary>
    public class LancamentoCarteiraValidacoesServico
    {
        private readonly IRepositorioBase _repositorio;

        public LancamentoCarteiraValidacoesServico(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }
    }
}
