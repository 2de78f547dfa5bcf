namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>The billing reports' data, for the user who runs them (the billing report screen keeps one).</summary>
    public class FaturamentoRelatoriosRepositorio
    {
        private readonly int _codigoUsuario;

        public FaturamentoRelatoriosRepositorio(int codigoUsuario)
        {
            _codigoUsuario = codigoUsuario;
        }
    }
}
