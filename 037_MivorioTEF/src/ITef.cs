/*
 * Contract implemented by the Tef facade and by integrators such as DTef. It covers connection and
 * pin pad check, card, Pix and cancellation transactions, confirming or undoing by NSU, reprint
 * and the administrative menu. The five events carry requests back to the host screen during a
 * call.
 */
using Mivorio.TEF.Entidades.Base;
using Mivorio.TEF.Entidades.Eventos;

namespace Mivorio.TEF
{
    /// <summary>
    /// Operations and screen events shared by the facade and each provider integrator.
    /// </summary>
    public interface ITef
    {
        event AtualizarTextoOperadorEvento EventoAtualizarTexto;
        event ImprimirEvento EventoImprimir;
        event VerificarBandeiraEvento EventoVerificarBandeira;
        event EntradaValoresEvento EventoEntradaValores;
        event SelecionarOpcaoEvento EventoSelecionarOpcao;

        void IniciarConexao();
        bool VerificandoPinPad();
        InformacoesTransacao EfetuarTransacao(DadosTransacao dados);
        InformacoesTransacao EfetuarPix(DadosTransacao dados, bool qrCodeCancelamento = false);
        InformacoesTransacao CancelarTransacao(DadosTransacao dados);
        void CancelarOperacao();
        int ConcluirTransacao(string Nsu, InformacoesTransacao informacoes = null);
        int DesfazTransacao(string Nsu);
        bool Reimpressao(DadosTransacao dados, InformacoesTransacao informacoes = null);
        void IniciarFinalizarDpos(bool iniciar);
        void AbrirTransacao();
        void FecharTransacao();
        void BuscarOpcoesTefAdministrativo();
        /// <summary>
        /// Per the tests, this is called once per menu level after BuscarOpcoesTefAdministrativo;
        /// encerrouOperacao turns true once the chosen option ends the operation.
        /// </summary>
        void InformarOpcaoTefAdminstrativo(string opcao, ref bool encerrouOperacao, bool processamentoExterno);
    }
}
