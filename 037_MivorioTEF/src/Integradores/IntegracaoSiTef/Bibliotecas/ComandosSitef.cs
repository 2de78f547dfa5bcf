/*
 * Exposes the native CliSitef32I.dll library through the IComandosSitef interface, so calling code
 * works with an instance instead of static imports and can be given another implementation. Each
 * public method forwards its arguments unchanged to one imported function. Where its signature
 * asks for it, a method casts the integer status code to an enumeration type. The class has no
 * fields, so whatever ties together a configure call, a started function, its continue calls and
 * the final confirm is held by the native library. All imports are static, so any two instances
 * reach the same loaded library.
 */
using Mivorio.TEF.Integradores.Entidades.Enumeradores;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Text;

namespace Mivorio.TEF.Integradores.IntegracaoSiTef.Bibliotecas
{
    /// <summary>
    /// Every method passes straight through, with no validation, locking or error translation. A
    /// missing DLL surfaces as DllNotFoundException at the first call that needs it, and a missing
    /// export as EntryPointNotFoundException.
    /// </summary>
    public class ComandosSitef : IComandosSitef
    {

        #region Métodos

        /// <summary>
        /// These imports declare no CharSet, which for DllImport means ANSI, so string arguments
        /// are converted to the system code page before reaching the library.
        /// </summary>
        [DllImport("CliSitef32I.dll")]
        private static extern int VerificaPresencaPinPad();

        /// <summary>
        /// The message is marshaled as an input-only ANSI copy, so the library gets no buffer it
        /// could write back into.
        /// </summary>
        [DllImport("CliSitef32I.dll")]
        private static extern int EscreveMensagemPermanentePinPad(string Mensagem);

        //Chama configuração de IP, LOJA e número do TERMINAL para iniciar.
        [DllImport("CliSitef32I.dll")]
        private static extern int ConfiguraIntSiTefInterativo(string pEnderecoIP,
                                                                string pCodigoLoja,
                                                                string pNumeroTerminal,
                                                                int ConfiguraResultado);

        //Chama Inicio da Transação
        [DllImport("CliSitef32I.dll")]
        private static extern int IniciaFuncaoSiTefInterativo(int Funcao,
                                                                string pValor,
                                                                string pCuponFiscal,
                                                                string pDataFiscal,
                                                                string pHorario,
                                                                string pOperador,
                                                                string pParamAdic);

        /// <summary>
        /// Variant that takes a result string first and returns nothing. A .NET string is marshaled
        /// as an input-only copy, so nothing the library writes there comes back to the caller.
        /// </summary>
        [DllImport("CliSitef32I.dll")]
        private static extern void IniciaFuncaoSiTefInterativoA(string Resultado,
                                                                int Funcao,
                                                                string pValor,
                                                                string pCuponFiscal,
                                                                string pDataFiscal,
                                                                string pHorario,
                                                                string pOperador,
                                                                string pParamAdic);

        //Chama continuação da Transação
        [DllImport("CliSitef32I.dll", CharSet = CharSet.Ansi)]
        private static extern int ContinuaFuncaoSiTefInterativo(out int pProximoComando,
                                                                    out int pTipoCampo,
                                                                    out int pTamanhoMinimo,
                                                                    out int pTamanhoMaximo,
                                                                    StringBuilder pBuffer,
                                                                    int TamMaxBuffer,
                                                                    int ContinuaNavegacao);

        /// <summary>
        /// Overload of the same entry point, told apart from the one above only by its buffer type.
        /// It passes a raw byte array that the library fills in place, so the caller decodes the
        /// bytes itself. TamBuffer should not exceed the array length, since it tells the library
        /// how much room there is. Unlike the other imports it is public.
        /// </summary>
        [DllImport("CliSiTef32I.dll")]
        public static extern int ContinuaFuncaoSiTefInterativo(out int Comando,
                                                                    out int TipoCampo,
                                                                    out int TamMinimo,
                                                                    out int TamMaximo,
                                                                    byte[] Buffer,
                                                                    int TamBuffer,
                                                                    int Continua);


        //Chama Finalização da transação (confirma ou cancela)
        [DllImport("CliSitef32I.dll")]
        private static extern int FinalizaFuncaoSiTefInterativo(int Confirma,
                                                                string pNumeroCuponFiscal,
                                                                string pDataFiscal,
                                                                string pHorario,
                                                                string paramAdicional);

        #endregion

        public RetornoVerificaPresencaPinPad VerificarPinpad()
        {
           // Casting an int to an enum never checks membership, so a code the enum does not name
           // comes back as an unnamed numeric value and raises no error.
           return (RetornoVerificaPresencaPinPad)VerificaPresencaPinPad();
        }

        /// <summary>
        /// The native status code is discarded, so the caller learns nothing about whether the
        /// message was shown.
        /// </summary>
        public void EscreveMensagemPinPad(string Mensagem)
        {
            EscreveMensagemPermanentePinPad(Mensagem);
        }

        /// <summary>
        /// ConfiguraResultado is passed on as given. The returned code is cast the same unchecked
        /// way as in VerificarPinpad.
        /// </summary>
        public RetornoConfiguraIntSiTefInterativo ConfiguraSiTef(string pEnderecoIP,
                                                                    string pCodigoLoja,
                                                                    string pNumeroTerminal,
                                                                    int ConfiguraResultado)
        {
            return
            (RetornoConfiguraIntSiTefInterativo)ConfiguraIntSiTefInterativo(pEnderecoIP,
                                                                            pCodigoLoja,
                                                                            pNumeroTerminal,
                                                                            ConfiguraResultado);
        }

        /// <summary>
        /// The status returned by the import is dropped, so callers see the outcome only through
        /// later continue calls.
        /// </summary>
        public void IniciaFuncaoSiTef(int Funcao,
                                        string pValor,
                                        string pCuponFiscal,
                                        string pDataFiscal,
                                        string pHorario,
                                        string pOperador,
                                        string pParamAdic)
        {
            IniciaFuncaoSiTefInterativo(Funcao, pValor, pCuponFiscal, pDataFiscal, pHorario, pOperador, pParamAdic);
        }

        public void IniciaFuncaoSiTefA(string Resultado,
                                        long funcao,
                                        string pValor,
                                        string pCuponFiscal,
                                        string pDataFiscal,
                                        string pHorario,
                                        string pOperador,
                                        string pParamAdic)
        {
            // funcao is narrowed from long to int. In the default unchecked context a value beyond
            // int range keeps only its low 32 bits, so 4294967297 arrives as 1.
            IniciaFuncaoSiTefInterativoA(Resultado, (int)funcao, pValor, pCuponFiscal, pDataFiscal, pHorario, pOperador, pParamAdic);
        }

        /// <summary>
        /// pBuffer works both ways: its current text goes to the library, and whatever the library
        /// writes comes back in the same builder. The builder's capacity limits how much can be
        /// returned, and TamMaxBuffer tells the library the room it has. The base transaction pads
        /// the builder to 2000 spaces and passes its Length here.
        /// </summary>
        public int ContinuaFuncaoSiTef(out int pProximoComando,
                                         out int pTipoCampo,
                                         out int pTamanhoMinimo,
                                         out int pTamanhoMaximo,
                                         StringBuilder pBuffer,
                                         int TamMaxBuffer,
                                         int ContinuaNavegacao)
        {
            return ContinuaFuncaoSiTefInterativo(out pProximoComando,
                                                    out pTipoCampo,
                                                    out pTamanhoMinimo,
                                                    out pTamanhoMaximo,
                                                    pBuffer,
                                                    TamMaxBuffer,
                                                    ContinuaNavegacao);
        }

        /// <summary>
        /// Same continue step through the byte-array overload. The result is read from the array
        /// the caller passed in.
        /// </summary>
        public int ContinuaFuncaoSiTefPix(out int Comando,
                                            out int TipoCampo,
                                            out int TamMinimo,
                                            out int TamMaximo,
                                            byte[] Buffer,
                                            int TamBuffer,
                                            int Continua)
        {
            return ContinuaFuncaoSiTefInterativo(out Comando,
                                                    out TipoCampo,
                                                    out TamMinimo,
                                                    out TamMaximo,
                                                    Buffer,
                                                    TamBuffer,
                                                    Continua);
        }

        /// <summary>
        /// Confirma chooses between confirming and cancelling the pending function, and the base
        /// transaction passes 1 after a successful run. There the date and time strings are built
        /// as yyyyMMdd and HHmmss.
        /// </summary>
        public void FinalizaFuncaoSiTef(int Confirma,
                                        string pNumeroCuponFiscal,
                                        string pDataFiscal,
                                        string pHorario,
                                        string paramAdicional)
        {
            FinalizaFuncaoSiTefInterativo(Confirma, pNumeroCuponFiscal, pDataFiscal, pHorario, paramAdicional);
        }
    }
}
