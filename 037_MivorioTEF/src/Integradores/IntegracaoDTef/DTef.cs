/*
 * ITef implementation whose every operation throws a fresh BibliotecaNaoEncontradaExcecao, so a
 * caller that selects it fails on the first call, IniciarConexao included. The constructor keeps
 * the server information and the keep-loaded flag without checking them. No event is ever raised,
 * so screen handlers attached to it receive nothing.
 */
using Mivorio.TEF.Entidades.Base;
using Mivorio.TEF.Entidades.Eventos;
using Mivorio.TEF.Entidades.Excecoes;

namespace Mivorio.TEF.Integradores.IntegracaoDTef
{
    /// <summary>
    /// D-TEF integrator that Tef builds for TipoTef.DTef. Its operations run through the D-TEF access
    /// library (ComandosDTef), whose binding half (native entry points, callbacks) is not part of this
    /// build, so each operation reports the library as not found.
    /// </summary>
    public class DTef : ITef
    {
        private readonly InformacoesServidor _informacoesServidor;
        private readonly bool _manterBibliotecaCarregada;

        /// <summary>
        /// Stores both arguments as given; null server information is accepted here.
        /// </summary>
        public DTef(InformacoesServidor informacoesServidor, bool manterBibliotecaCarregada)
        {
            _informacoesServidor = informacoesServidor;
            _manterBibliotecaCarregada = manterBibliotecaCarregada;
        }

        public event AtualizarTextoOperadorEvento EventoAtualizarTexto;
        public event ImprimirEvento EventoImprimir;
        public event VerificarBandeiraEvento EventoVerificarBandeira;
        public event EntradaValoresEvento EventoEntradaValores;
        public event SelecionarOpcaoEvento EventoSelecionarOpcao;

        /// <summary>
        /// Builds a new exception for each throw, so every failure carries its own stack trace, and
        /// callers can catch this exception type to detect the missing library.
        /// </summary>
        private static BibliotecaNaoEncontradaExcecao BibliotecaIndisponivel()
        {
            return new BibliotecaNaoEncontradaExcecao("Biblioteca de acesso ao D-TEF não disponível.");
        }

        public void IniciarConexao() => throw BibliotecaIndisponivel();

        public bool VerificandoPinPad() => throw BibliotecaIndisponivel();

        public InformacoesTransacao EfetuarTransacao(DadosTransacao dados) => throw BibliotecaIndisponivel();

        /// <summary>
        /// The data and the qrCodeCancelamento flag are never examined, because the call throws
        /// before reading them.
        /// </summary>
        public InformacoesTransacao EfetuarPix(DadosTransacao dados, bool qrCodeCancelamento = false) => throw BibliotecaIndisponivel();

        public InformacoesTransacao CancelarTransacao(DadosTransacao dados) => throw BibliotecaIndisponivel();

        public void CancelarOperacao() => throw BibliotecaIndisponivel();

        public int ConcluirTransacao(string Nsu, InformacoesTransacao informacoes = null) => throw BibliotecaIndisponivel();

        public int DesfazTransacao(string Nsu) => throw BibliotecaIndisponivel();

        public bool Reimpressao(DadosTransacao dados, InformacoesTransacao informacoes = null) => throw BibliotecaIndisponivel();

        public void IniciarFinalizarDpos(bool iniciar) => throw BibliotecaIndisponivel();

        public void AbrirTransacao() => throw BibliotecaIndisponivel();

        public void FecharTransacao() => throw BibliotecaIndisponivel();

        public void BuscarOpcoesTefAdministrativo() => throw BibliotecaIndisponivel();

        /// <summary>
        /// Throws before assigning encerrouOperacao, so the caller's variable keeps the value it
        /// had.
        /// </summary>
        public void InformarOpcaoTefAdminstrativo(string opcao, ref bool encerrouOperacao, bool processamentoExterno) => throw BibliotecaIndisponivel();
    }
}
