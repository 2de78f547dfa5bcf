/*
 * Boundary between the SiTef integrator and the client library. The tests assign a TerminalSiTef
 * to the integrator's ComandosSitef, so these calls run in-process.
 */
using System.Text;
using Mivorio.TEF.Integradores.Entidades.Enumeradores;

namespace Mivorio.TEF.Integradores.IntegracaoSiTef.Bibliotecas
{
    /// <summary>
    /// The calls the integrator makes into the SiTef client library; ComandosSitef forwards them to the
    /// native DLL.
    /// </summary>
    public interface IComandosSitef
    {
        RetornoVerificaPresencaPinPad VerificarPinpad();

        void EscreveMensagemPinPad(string Mensagem);

        RetornoConfiguraIntSiTefInterativo ConfiguraSiTef(string pEnderecoIP, string pCodigoLoja,
            string pNumeroTerminal, int ConfiguraResultado);

        void IniciaFuncaoSiTef(int Funcao, string pValor, string pCuponFiscal, string pDataFiscal,
            string pHorario, string pOperador, string pParamAdic);

        /// <summary>
        /// Returns an int and reports, through the out parameters, the next command and the field's
        /// type and length limits. The caller supplies pBuffer together with its capacity,
        /// TamMaxBuffer.
        /// </summary>
        int ContinuaFuncaoSiTef(out int pProximoComando, out int pTipoCampo, out int pTamanhoMinimo,
            out int pTamanhoMaximo, StringBuilder pBuffer, int TamMaxBuffer, int ContinuaNavegacao);

        void FinalizaFuncaoSiTef(int Confirma, string pNumeroCuponFiscal, string pDataFiscal,
            string pHorario, string paramAdicional);
    }
}
