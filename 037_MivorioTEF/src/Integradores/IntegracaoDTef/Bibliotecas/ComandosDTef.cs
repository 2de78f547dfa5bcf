/*
 * Wraps a native payment library loaded at runtime. Each transaction method calls CarregaDLL,
 * resolves its export by name with GetDelegateFromDLL, turns its arguments into fixed-width digit
 * strings in StringBuilder buffers, calls the export and reads the control number back from the
 * buffer the library filled. When getSemTelas() is true, CarregaDLL also registers managed
 * callbacks for display and keypad events, so the library calls back into this class during a
 * transaction. The shared state is dllHandle, which holds the loaded module, and
 * bManterDLLCarregada, which decides whether each transaction unloads the module afterwards
 * through DescarregaDLL. If the load fails, every transaction returns 11 without calling the
 * library; otherwise the library's return value is passed through, and the control number is
 * parsed only when that value is 0.
 */
using Mivorio.Empresarial.Classes;
using System;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;
using System.Text;

namespace Mivorio.TEF.Integradores.IntegracaoDTef.Bibliotecas
{
    public partial class ComandosDTef
    {
        /// <summary>
        /// Loads the module only while dllHandle is zero, so repeated calls reuse one handle. It
        /// returns false only when no handle could be obtained, which every transaction turns into
        /// return code 11. Because the callback block runs on every successful call, the callbacks
        /// are registered again each time a transaction calls this method.
        /// </summary>
        public bool CarregaDLL()
        {
            if (dllHandle == IntPtr.Zero)
            {
                dllHandle = LoadLibrary(sNomeDLL);
            }

            // Checked after the load attempt, so a failed load is caught here whether the attempt
            // happened on this call or an earlier one.
            if (dllHandle == IntPtr.Zero)
            {
                return false;
            }

            // Callbacks are registered only in this mode; when getSemTelas() is false, the module
            // is loaded and no managed handlers are given to it. Each block below follows one
            // pattern: resolve the library's Reg export, wrap the matching CallBack method in its
            // delegate type, root that delegate with GCHandle.Alloc, and pass it to the Reg
            // export.
            if (getSemTelas())
            {
                #region // Callbacks do DISPLAY do Pinpad
                dllRegPDVDisplayTerminal
                    = (_RegPDVDisplayTerminal)GetDelegateFromDLL("RegPDVDisplayTerminal", typeof(_RegPDVDisplayTerminal));
                // Native code keeps only a function pointer, not a reference the garbage collector
                // can see. Without a handle rooting the delegate, it could be collected, and a
                // later callback from the library would call through a dangling pointer.
                _CallBackPDVDisplayTerminal dllCallBackDisplayTerminal = CallBackPDVDisplayTerminal;
                gcHandleDisplayTerminal = GCHandle.Alloc(dllCallBackDisplayTerminal);
                // Target is the same delegate instance the handle keeps alive, so the pointer the
                // library stores stays valid as long as the handle exists.
                dllRegPDVDisplayTerminal(
                    (_CallBackPDVDisplayTerminal)gcHandleDisplayTerminal.Target);

                dllRegPDVDisplayErro
                    = (_RegPDVDisplayErro)GetDelegateFromDLL("RegPDVDisplayErro", typeof(_RegPDVDisplayErro));
                // Each callback has its own gcHandle field. If two delegates shared one field,
                // overwriting it would leave the first delegate with nothing keeping it alive.
                _CallBackPDVDisplayErro dllCallBackDisplayErro = CallBackPDVDisplayErro;
                gcHandleDisplayErro = GCHandle.Alloc(dllCallBackDisplayErro);
                dllRegPDVDisplayErro(
                    (_CallBackPDVDisplayErro)gcHandleDisplayErro.Target);

                dllRegPDVMensagem
                    = (_RegPDVMensagem)GetDelegateFromDLL("RegPDVMensagem", typeof(_RegPDVMensagem));
                _CallBackPDVMensagem dllCallBackMensagem = CallBackPDVMensagem;
                gcHandleMensagem = GCHandle.Alloc(dllCallBackMensagem);
                dllRegPDVMensagem(
                    (_CallBackPDVMensagem)gcHandleMensagem.Target);
                #endregion

                #region // Callbacks do TECLADO do Pinpad
                // The keypad and input callbacks below use the same resolve, wrap, root and
                // register steps. Each handle field must outlive any call the library makes back
                // into this class.
                dllRegPDVBeep
                    = (_RegPDVBeep)GetDelegateFromDLL("RegPDVBeep", typeof(_RegPDVBeep));
                _CallBackPDVBeep dllCallBackBeep = CallBackPDVBeep;
                gcHandleBeep = GCHandle.Alloc(dllCallBackBeep);
                dllRegPDVBeep(
                    (_CallBackPDVBeep)gcHandleBeep.Target);

                // The export name passed to GetDelegateFromDLL must match the library's export
                // exactly. A name the module does not export yields a zero address, and
                // GetDelegateForFunctionPointer throws on it.
                dllRegPDVSolicitaConfirmacao
                    = (_RegPDVSolicitaConfirmacao)GetDelegateFromDLL("RegPDVSolicitaConfirmacao",
                    typeof(_RegPDVSolicitaConfirmacao));
                _CallBackPDVSolicitaConfirmacao dllCallBackSolicitaConfirmacao = CallBackPDVSolicitaConfirmacao;
                gcHandleSolicitaConfirmacao = GCHandle.Alloc(dllCallBackSolicitaConfirmacao);
                dllRegPDVSolicitaConfirmacao(
                    (_CallBackPDVSolicitaConfirmacao)gcHandleSolicitaConfirmacao.Target);

                dllRegPDVEntraCartao
                    = (_RegPDVEntraCartao)GetDelegateFromDLL("RegPDVEntraCartao", typeof(_RegPDVEntraCartao));
                _CallBackEntraCartao dllCallBackEntraCartao = CallBackPDVEntraCartao;
                gcHandleEntraCartao = GCHandle.Alloc(dllCallBackEntraCartao);
                dllRegPDVEntraCartao(
                    (_CallBackEntraCartao)gcHandleEntraCartao.Target);

                dllRegPDVEntraDataValidade
                    = (_RegPDVEntraDataValidade)GetDelegateFromDLL("RegPDVEntraDataValidade",
                    typeof(_RegPDVEntraDataValidade));
                _CallBackPDVEntraDataValidade dllCallBackEntraDataValidade = CallBackEntraDataValidade;
                gcHandleEntraDataValidade = GCHandle.Alloc(dllCallBackEntraDataValidade);
                dllRegPDVEntraDataValidade(
                    (_CallBackPDVEntraDataValidade)gcHandleEntraDataValidade.Target);

                dllRegPDVEntraData
                    = (_RegPDVEntraData)GetDelegateFromDLL("RegPDVEntraData",
                    typeof(_RegPDVEntraData));
                _CallBackEntraData dllCallBackEntraData = CallBackEntraData;
                gcHandleEntraData = GCHandle.Alloc(dllCallBackEntraData);
                dllRegPDVEntraData(
                    (_CallBackEntraData)gcHandleEntraData.Target);

                dllRegPDVEntraCodigoSeguranca
                    = (_RegPDVEntraCodigoSeguranca)GetDelegateFromDLL("RegPDVEntraCodigoSeguranca",
                    typeof(_RegPDVEntraCodigoSeguranca));
                _CallBackPDVEntraCodigoSeguranca dllCallBackEntraCodigoSeguranca = CallBackPDVEntraCodigoSeguranca;
                gcHandleEntraCodigoSeguranca = GCHandle.Alloc(dllCallBackEntraCodigoSeguranca);
                dllRegPDVEntraCodigoSeguranca(
                    (_CallBackPDVEntraCodigoSeguranca)gcHandleEntraCodigoSeguranca.Target);

                dllRegPDVSelecionaOpcao
                    = (_RegPDVSelecionaOpcao)GetDelegateFromDLL("RegPDVSelecionaOpcao",
                    typeof(_RegPDVSelecionaOpcao));
                _CallBackPDVSelecionaOpcao dllCallBackSelecionaOpcao = CallBackPDVSelecionaOpcao;
                gcHandleSelecionaOpcao = GCHandle.Alloc(dllCallBackSelecionaOpcao);
                dllRegPDVSelecionaOpcao((_CallBackPDVSelecionaOpcao)gcHandleSelecionaOpcao.Target);

                dllRegPDVEntraValor
                    = (_RegPDVEntraValor)GetDelegateFromDLL("RegPDVEntraValor", typeof(_RegPDVEntraValor));
                _CallBackPDVEntraValor dllCallBackEntraValor = CallBackPDVEntraValor;
                gcHandleEntraValor = GCHandle.Alloc(dllCallBackEntraValor);
                dllRegPDVEntraValor(
                    (_CallBackPDVEntraValor)gcHandleEntraValor.Target);

                dllRegPDVEntraValorEspecial
                    = (_RegPDVEntraValorEspecial)GetDelegateFromDLL("RegPDVEntraValorEspecial",
                    typeof(_RegPDVEntraValorEspecial));
                _CallBackPDVEntraValorEspecial dllCallbackEntraValorEspecial = CallBackPDVEntraValorEspecial;
                gcHandleEntraValorEspecial = GCHandle.Alloc(dllCallbackEntraValorEspecial);
                dllRegPDVEntraValorEspecial(
                    (_CallBackPDVEntraValorEspecial)gcHandleEntraValorEspecial.Target);

                dllRegPDVEntraNumero
                    = (_RegPDVEntraNumero)GetDelegateFromDLL("RegPDVEntraNumero", typeof(_RegPDVEntraNumero));
                _CallBackPDVEntraNumero dllCallBackEntraNumero = CallBackPDVEntraNumero;
                gcHandleEntraNumero = GCHandle.Alloc(dllCallBackEntraNumero);
                dllRegPDVEntraNumero(
                    (_CallBackPDVEntraNumero)gcHandleEntraNumero.Target);

                // Cancellation uses two separate registrations, RegPDVSetaOperacaoCancelada here
                // and RegPDVOperacaoCancelada next, each with its own delegate type and handle
                // field.
                dllRegPDVSetaOperacaoCancelada
                    = (_RegPDVSetaOperacaoCancelada)GetDelegateFromDLL("RegPDVSetaOperacaoCancelada",
                    typeof(_RegPDVSetaOperacaoCancelada));
                _CallBackPDVSetaOperacaoCancelada dllCallBackSetaOperacaoCancelada = CallBackPDVSetaOperacaoCancelada;
                gcHandleSetaOperacaoCancelada = GCHandle.Alloc(dllCallBackSetaOperacaoCancelada);
                dllRegPDVSetaOperacaoCancelada(
                    (_CallBackPDVSetaOperacaoCancelada)gcHandleSetaOperacaoCancelada.Target);

                dllRegPDVOperacaoCancelada
                    = (_RegPDVOperacaoCancelada)GetDelegateFromDLL("RegPDVOperacaoCancelada",
                    typeof(_RegPDVOperacaoCancelada));
                _CallBackOperacaoCancelada dllCallBackPDVOperacaoCancelada = CallBackPDVOperacaoCancelada;
                gcHandleOperacaoCancelada = GCHandle.Alloc(dllCallBackPDVOperacaoCancelada);
                dllRegPDVOperacaoCancelada(
                    (_CallBackOperacaoCancelada)gcHandleOperacaoCancelada.Target);

                dllRegPDVProcessaMensagens
                    = (_RegPDVProcessaMensagens)GetDelegateFromDLL("RegPDVProcessaMensagens",
                    typeof(_RegPDVProcessaMensagens));
                _CallBackPDVProcessaMensagem dllCallBackPDVProcessaMensagem = CallBackPDVProcessaMensagens;
                gcHandleProcessaMensagem = GCHandle.Alloc(dllCallBackPDVProcessaMensagem);
                dllRegPDVProcessaMensagens(
                    (_CallBackPDVProcessaMensagem)gcHandleProcessaMensagem.Target);

                dllRegPDVEntraString
                    = (_RegPDVEntraString)GetDelegateFromDLL("RegPDVEntraString", typeof(_RegPDVEntraString));
                _CallBackPDVEntraString dllCallBackPDVEntraString = CallBackPDVEntraString;
                gcHandleEntraString = GCHandle.Alloc(dllCallBackPDVEntraString);
                dllRegPDVEntraString(
                    (_CallBackPDVEntraString)gcHandleEntraString.Target);

                dllRegPDVConsultaAVS
                    = (_RegPDVConsultaAVS)GetDelegateFromDLL("RegPDVConsultaAVS", typeof(_RegPDVConsultaAVS));
                _CallBackPDVConsultaAVS dllCallBackConsultaAVS = CallBackPDVConsultaAVS;
                gcHandleConsultaAVS = GCHandle.Alloc(dllCallBackConsultaAVS);
                dllRegPDVConsultaAVS(
                    (_CallBackPDVConsultaAVS)gcHandleConsultaAVS.Target);

                dllRegPDVMensagemAdicional
                    = (_RegPDVMensagemAdicional)GetDelegateFromDLL("RegPDVMensagemAdicional",
                    typeof(_RegPDVMensagemAdicional));
                _CallBackPDVMensagemAdicional dllCalbackPDVMensagemAdicional = CallBackPDVMensagemAdicional;
                gcHandleMensagemAdicional = GCHandle.Alloc(dllCalbackPDVMensagemAdicional);
                dllRegPDVMensagemAdicional(
                    (_CallBackPDVMensagemAdicional)gcHandleMensagemAdicional.Target);

                dllRegPDVImagemAdicional
                    = (_RegPDVImagemAdicional)GetDelegateFromDLL("RegPDVImagemAdicional",
                    typeof(_RegPDVImagemAdicional));
                _CallBackPDVImagemAdicional dllCalbackPDVImagemAdicional = CallBackPDVImagemAdicional;
                gcHandleImagemAdicional = GCHandle.Alloc(dllCalbackPDVImagemAdicional);
                dllRegPDVImagemAdicional(
                    (_CallBackPDVImagemAdicional)gcHandleImagemAdicional.Target);

                dllRegPDVEntraCodigoBarras
                    = (_RegPDVEntraCodigoBarras)GetDelegateFromDLL("RegPDVEntraCodigoBarras",
                    typeof(_RegPDVEntraCodigoBarras));
                _CallBackPDVEntraCodigoBarras dllCallBackPDVEntraCodigoBarras = CallBackPDVEntraCodigoBarras;
                gcHandleEntraCodigoBarras = GCHandle.Alloc(dllCallBackPDVEntraCodigoBarras);
                dllRegPDVEntraCodigoBarras(
                    (_CallBackPDVEntraCodigoBarras)gcHandleEntraCodigoBarras.Target);

                dllRegPDVEntraCodigoBarrasLido
                    = (_RegPDVEntraCodigoBarrasLido)GetDelegateFromDLL("RegPDVEntraCodigoBarrasLido",
                    typeof(_RegPDVEntraCodigoBarrasLido));
                _CallBackPDVEtraCodigoBarrasLido dllCallBackPDVEntraCodigoBarrasLido = CallBackPDVEntraCodigoBarrasLido;
                gcHandleEntraCodigoBarrasLido = GCHandle.Alloc(dllCallBackPDVEntraCodigoBarrasLido);
                dllRegPDVEntraCodigoBarrasLido(
                    (_CallBackPDVEtraCodigoBarrasLido)gcHandleEntraCodigoBarrasLido.Target);

                dllRegPDVMensagemAlerta
                    = (_RegPDVMensagemAlerta)GetDelegateFromDLL("RegPDVMensagemAlerta", typeof(_RegPDVMensagemAlerta));
                _CallBackPDVMensagemAlerta dllCallBackPDVMensagemAlerta = CallBackPDVMensagemAlerta;
                gcHandleMensagemAlerta = GCHandle.Alloc(dllCallBackPDVMensagemAlerta);
                dllRegPDVMensagemAlerta(
                    (_CallBackPDVMensagemAlerta)gcHandleMensagemAlerta.Target);

                dllRegPDVPreviewComprovante
                    = (_RegPDVPreviewComprovante)GetDelegateFromDLL("RegPDVPreviewComprovante",
                    typeof(_RegPDVPreviewComprovante));
                _CallBackPDVPreviewComprovante dllCallBackPDVPreviewComprovante = CallBackPDVPreviewComprovante;
                gcHandlePreviewComprovante = GCHandle.Alloc(dllCallBackPDVPreviewComprovante);
                dllRegPDVPreviewComprovante(
                    (_CallBackPDVPreviewComprovante)gcHandlePreviewComprovante.Target);

                dllRegPDVComandos
                    = (_RegPDVComandos)GetDelegateFromDLL("RegPDVComandos", typeof(_RegPDVComandos));
                _CallBackPDVComandos dllCallBackPDVComandos = CallBackPDVComandos;
                gcHandleComandos = GCHandle.Alloc(dllCallBackPDVComandos);
                dllRegPDVComandos(
                    (_CallBackPDVComandos)gcHandleComandos.Target);

                dllRegPDVSelecionaPlanosEx
                    = (_RegPDVSelecionaPlanosEx)GetDelegateFromDLL("RegPDVSelecionaPlanosEx",
                    typeof(_RegPDVSelecionaPlanosEx));
                _CallBackPDVSelecionaPlanosEx dllCallBackPDVSelecionaPlanosEx = CallBackPDVSelecionaPlanosEx;
                gcHandleSelecionaPlanosEx = GCHandle.Alloc(dllCallBackPDVSelecionaPlanosEx);
                dllRegPDVSelecionaPlanosEx(
                    (_CallBackPDVSelecionaPlanosEx)gcHandleSelecionaPlanosEx.Target);

                dllRegPDVDadosHistorico
                    = (_RegPDVDadosHistorico)GetDelegateFromDLL("RegPDVDadosHistorico", typeof(_RegPDVDadosHistorico));
                _CallBackPDVDadosHistorico dllCallBackPDVDadosHistorico = CallBackPDVDadosHistorico;
                gcHandleDadosHistorico = GCHandle.Alloc(dllCallBackPDVDadosHistorico);
                dllRegPDVDadosHistorico(
                    (_CallBackPDVDadosHistorico)gcHandleDadosHistorico.Target);
                #endregion
            }

            // Reached after any successful load, whether or not callbacks were registered.
            return true;
        }

        /// <summary>
        /// Frees the module and clears dllHandle so the next CarregaDLL loads it again. It returns
        /// true in every case and ignores FreeLibrary's result, including when dllHandle was
        /// already zero. Delegates resolved earlier point into the freed module and must be
        /// resolved again before use, which each transaction does right after loading.
        /// </summary>
        public bool DescarregaDLL()
        {
            FreeLibrary(dllHandle);

            // Clearing the handle is what makes CarregaDLL reload the module; without it, a later
            // call would keep using a freed handle.
            dllHandle = IntPtr.Zero;

            return true;
        }

        /// <summary>
        /// Looks up the export by name in the module currently held in dllHandle and wraps its
        /// address in a delegate of pType; callers cast the returned object to that type.
        /// CarregaDLL must succeed first, since a zero handle or a missing export gives a zero
        /// address, which GetDelegateForFunctionPointer rejects with an exception.
        /// </summary>
        public object GetDelegateFromDLL(string pFunction, Type pType)
        {
            return
                Marshal.GetDelegateForFunctionPointer(GetProcAddress(dllHandle, pFunction), pType);
        }

        /// <summary>
        /// Converts an amount to whole cents and left-pads it with zeros to iQuantDigitos digits.
        /// For example, 12.345 with 12 digits gives 1234.5 cents, truncated to 1234, then
        /// 000000001234. The int cast truncates toward zero and throws OverflowException above
        /// int.MaxValue cents. A negative amount keeps its minus sign in front of the padded
        /// digits, and a longer result is not cut.
        /// </summary>
        private string FormataValorDPOS(int iQuantDigitos, decimal dValor)
        {
            return
                string.Format("{0:d" + iQuantDigitos.ToString() + "}", (int)(dValor * 100));
        }

        /// <summary>
        /// Encodes a flag as the single letter S for true or N for false, as used for the library's
        /// yes/no field.
        /// </summary>
        private string FormataSimNaoDPOS(bool bSim)
        {
            if (bSim)
            {
                return "S";
            }

            return "N";
        }

        /// <summary>
        /// Formats a date as two-digit day, month and year. For example, day 5 of month 3 gives
        /// 05/03/ followed by the year's last two digits. In a custom format the slash is the
        /// current culture's date separator, so the output follows that culture.
        /// </summary>
        private string FormataDataDPOS(DateTime dtData)
        {
            return
                string.Format("{0:dd/MM/yy}", dtData);
        }

        #region CARTÃO DE CRÉDITO
        /// <summary>
        /// Runs a credit transaction. The amount becomes 12 cent digits and the coupon number 6
        /// digits (42 gives 000042), while the control buffer starts zero-filled for the library to
        /// overwrite. iNumeroControle stays 0 unless the library returns 0.
        /// </summary>
        public int TransacaoCartaoCredito(decimal dValorTransacao,
            int iNumeroCupom, out int iNumeroControle)
        {
            int Retorno;
            // Set before the load check so the out parameter has a value on the early return of 11
            // as well.
            iNumeroControle = 0;

            if (!CarregaDLL())
            {
                return 11;
            }

            // Resolved on every call, because an unload between transactions leaves any earlier
            // delegate pointing into a freed module.
            dllTransacaoCartaoCredito
                = (_TransacaoCartaoCredito)GetDelegateFromDLL("TransacaoCartaoCredito", typeof(_TransacaoCartaoCredito));

            StringBuilder SValorTransacao = new StringBuilder(FormataValorDPOS(12, dValorTransacao));
            StringBuilder SNumeroCupom = new StringBuilder(string.Format("{0:d6}", iNumeroCupom));
            StringBuilder SNumeroControle = new StringBuilder("000000");

            // StringBuilder arguments are marshalled as writable character buffers. That is how
            // the library returns the control number in SNumeroControle, and the other buffers
            // carry the formatted inputs.
            Retorno =
                dllTransacaoCartaoCredito(SValorTransacao, SNumeroCupom, SNumeroControle);

            if (Retorno == 0)
            {
                // Read only on success. Conversor.ToIntDef receives the buffer text with 0 passed
                // as its default.
                iNumeroControle
                    = Conversor.ToIntDef(SNumeroControle.ToString(), 0);
            }

            // Unloads unless bManterDLLCarregada keeps the module resident. After an unload, the
            // next transaction loads the module again, and when getSemTelas() is true the
            // callbacks are registered again as well.
            if (!bManterDLLCarregada)
            {
                DescarregaDLL();
            }

            return Retorno;
        }

        /// <summary>
        /// Follows the same steps as the credit transaction against the TransacaoCartaoDebito
        /// export: 12 cent digits, a 6-digit coupon and a zero-filled control buffer.
        /// </summary>
        public int TransacaoCartaoDebito(decimal dValorTransacao,
            int iNumeroCupom, out int iNumeroControle)
        {
            int Retorno;
            iNumeroControle = 0;

            if (!CarregaDLL())
            {
                return 11;
            }

            dllTransacaoCartaoDebito
                = (_TransacaoCartaoDebito)GetDelegateFromDLL("TransacaoCartaoDebito", typeof(_TransacaoCartaoDebito));

            StringBuilder SValorTransacao = new StringBuilder(FormataValorDPOS(12, dValorTransacao));
            StringBuilder SNumeroCupom = new StringBuilder(string.Format("{0:d6}", iNumeroCupom));
            StringBuilder SNumeroControle = new StringBuilder("0000000");

            Retorno =
                dllTransacaoCartaoDebito(SValorTransacao, SNumeroCupom, SNumeroControle);

            if (Retorno == 0)
            {
                iNumeroControle
                    = Conversor.ToIntDef(SNumeroControle.ToString(), 0);
            }

            if (!bManterDLLCarregada)
            {
                DescarregaDLL();
            }

            return Retorno;
        }

        /// <summary>
        /// Calls the statistics export with only a control buffer; no amount or coupon is sent, and
        /// the control number is read back only on a 0 return.
        /// </summary>
        public int TransacaoEstatistica(out int iNumeroControle)
        {
            int Retorno;
            iNumeroControle = 0;

            if (!CarregaDLL())
            {
                return 11;
            }

            dllTransacaoEstatistica
                = (_TransacaoEstatistica)GetDelegateFromDLL("TransacaoEstatistica", typeof(_TransacaoEstatistica));

            StringBuilder SNumeroControle = new StringBuilder("0000000");

            Retorno =
                dllTransacaoEstatistica(SNumeroControle);

            if (Retorno == 0)
            {
                iNumeroControle
                    = Conversor.ToIntDef(SNumeroControle.ToString(), 0);
            }

            if (!bManterDLLCarregada)
            {
                DescarregaDLL();
            }

            return Retorno;
        }

        /// <summary>
        /// Like the credit flow, plus a two-digit table code, so 3 becomes 03; a code above 99 is
        /// not cut and produces three or more digits. iNumeroControle is assigned separately on the
        /// failed-load path, the success path and the else branch.
        /// </summary>
        public int TransacaoCartaoParceleMais(decimal dValorTransacao,
            int iNumeroCupom, out int iNumeroControle, int iCodigoTabela)
        {
            if (!CarregaDLL())
            {
                iNumeroControle = 0;
                return 11;
            }

            dllTransacaoCartaoParceleMais =
                (_TransacaoCartaoParceleMais)GetDelegateFromDLL("TransacaoCartaoParceleMais", typeof(_TransacaoCartaoParceleMais));

            StringBuilder SValorTransacao =
                new StringBuilder(FormataValorDPOS(12, dValorTransacao));
            StringBuilder SNumeroCupom =
                new StringBuilder(string.Format("{0:d6}", iNumeroCupom));
            StringBuilder SNumeroControle =
                new StringBuilder("0000000");
            StringBuilder SCodigoTabela =
                new StringBuilder(string.Format("{0:d2}", iCodigoTabela));

            int Retorno =
                dllTransacaoCartaoParceleMais(SValorTransacao, SNumeroCupom, SNumeroControle, SCodigoTabela);

            if (Retorno == 0)
            {
                iNumeroControle
                    = Conversor.ToIntDef(SNumeroControle.ToString(), 0);
            }
            else
            {
                // A nonzero return leaves the control number at 0, the same result the other
                // transactions get by setting it first.
                iNumeroControle = 0;
            }

            if (!bManterDLLCarregada)
            {
                DescarregaDLL();
            }

            return Retorno;
        }

        /// <summary>
        /// Passes the four identifiers unchanged and two 158-byte ASCII buffers for status and
        /// operator message. Nothing is parsed back afterward, so the return code is the only
        /// result the caller gets.
        /// </summary>
        public int TesteRedeAtiva(string sNumeroEmpresa, string sNumeroLoja, string sNumeroPDV, string sCodigoRede, 
            string sStatus, string sMensagemOperador)
        {
            StringBuilder SNumeroEmpresa = new StringBuilder(sNumeroEmpresa);
            StringBuilder SNumeroLoja = new StringBuilder(sNumeroLoja);
            StringBuilder SNumeroPDV = new StringBuilder(sNumeroPDV);
            StringBuilder SCodigoRede = new StringBuilder(sCodigoRede);

            // Left-aligning in a 158-wide field pads with spaces, so OK becomes OK followed by 156
            // spaces. Longer text is not truncated, a null argument becomes 158 spaces, and
            // characters outside ASCII are encoded as question marks.
            byte[] aSStatus = Encoding.ASCII.GetBytes(string.Format("{0,-158}", sStatus).ToCharArray());
            byte[] aSMensagemOperador = Encoding.ASCII.GetBytes(string.Format("{0,-158}", sMensagemOperador).ToCharArray());

            // Here the buffers are built before loading; a failed load still returns 11 before any
            // native call.
            if (!CarregaDLL())
            {
                return 11;
            }
            dllTesteRedeAtiva =
                (_TesteRedeAtiva)GetDelegateFromDLL("TesteRedeAtiva", typeof(_TesteRedeAtiva));

            // Unlike the StringBuilder arguments, the status and message go to the library as raw
            // byte arrays, with no terminating zero added by this code.
            int Retorno =
                dllTesteRedeAtiva(SNumeroEmpresa, SNumeroLoja, SNumeroPDV, SCodigoRede, aSStatus, aSMensagemOperador);

            if (!bManterDLLCarregada)
            {
                DescarregaDLL();
            }
            return Retorno;
        }

        #endregion

        #region PARCELE MAIS
        /// <summary>
        /// Sends a full installment plan. The total and the installment value become 12 cent digits
        /// each; the table code, installment count and iVencimentoPrimeiraParcela become two digits
        /// each; and bPermiteAlteracao becomes S or N. For example, 3 installments of 33.33 give 03
        /// and 000000003333.
        /// </summary>
        public int TransacaoCartaoParceleMaisCompleta(decimal dValorTransacao,
        int iNumeroCupom, int iNumeroControle, int iCodigoTabela, int iNumeroParcelas,
        decimal dValorParcela, int iVencimentoPrimeiraParcela, bool bPermiteAlteracao)
        {
            StringBuilder SValorTransacao =
                new StringBuilder(FormataValorDPOS(12, dValorTransacao));
            StringBuilder SNumeroCupom =
                new StringBuilder(string.Format("{0:d6}", iNumeroCupom));
            StringBuilder SNumeroControle =
                new StringBuilder("0000000");
            StringBuilder SCodigoTabela =
                new StringBuilder(string.Format("{0:d2}", iCodigoTabela));
            StringBuilder SNumeroParcelas =
                new StringBuilder(string.Format("{0:d2}", iNumeroParcelas));
            StringBuilder SValorParcela =
                new StringBuilder(FormataValorDPOS(12, dValorParcela));
            StringBuilder SVencimentoPrimeiraParcela =
                new StringBuilder(string.Format("{0:d2}", iVencimentoPrimeiraParcela));
            StringBuilder SPermiteAlteracao =
                new StringBuilder(FormataSimNaoDPOS(bPermiteAlteracao));

            // Loading comes after the buffers are built, the reverse of most transactions here; no
            // native call runs before this check either way.
            if (!CarregaDLL())
            {
                return 11;
            }
            dllTransacaoCartaoParceleMaisCompleta =
                (_TransacaoCartaoParceleMaisCompleta)GetDelegateFromDLL("TransacaoCartaoParceleMaisCompleta",
                typeof(_TransacaoCartaoParceleMaisCompleta));

            // The argument order must match the export's declared delegate signature, since the
            // library reads the buffers by position.
            int Retorno =
                dllTransacaoCartaoParceleMaisCompleta(SValorTransacao, SNumeroCupom, SNumeroControle,
                SCodigoTabela, SNumeroParcelas, SValorParcela, SVencimentoPrimeiraParcela, SPermiteAlteracao);

            if (Retorno == 0)
            {
                iNumeroControle
                    = Conversor.ToIntDef(SNumeroControle.ToString(), 0);
            }

            if (!bManterDLLCarregada)
            {
                DescarregaDLL();
            }

            return Retorno;
        }
        #endregion

        #region CARTÃO DE VOUCHER
        /// <summary>
        /// Follows the same three-buffer steps as the credit and debit transactions, against the
        /// TransacaoCartaoVoucher export.
        /// </summary>
        public int TransacaoCartaoVoucher(decimal dValorTransacao,
            int iNumeroCupom, out int iNumeroControle)
        {
            int Retorno;
            iNumeroControle = 0;

            if (!CarregaDLL())
            {
                return 11;
            }

            dllTransacaoCartaoVoucher
                = (_TransacaoCartaoVoucher)GetDelegateFromDLL("TransacaoCartaoVoucher", typeof(_TransacaoCartaoVoucher));

            StringBuilder SValorTransacao = new StringBuilder(FormataValorDPOS(12, dValorTransacao));
            StringBuilder SNumeroCupom = new StringBuilder(string.Format("{0:d6}", iNumeroCupom));
            StringBuilder SNumeroControle = new StringBuilder("0000000");

            Retorno =
                dllTransacaoCartaoVoucher(SValorTransacao, SNumeroCupom, SNumeroControle);

            if (Retorno == 0)
            {
                iNumeroControle
                    = Conversor.ToIntDef(SNumeroControle.ToString(), 0);
            }

            if (!bManterDLLCarregada)
            {
                DescarregaDLL();
            }

            return Retorno;
        }
        #endregion

        #region CHEQUE
        /// <summary>
        /// Adds the check schedule to the usual amount, coupon and control buffers. The count is 2
        /// digits, the periodicity 6 digits, the first check date dd/MM/yy, and the grace period 3
        /// digits, so 30 gives 030 and 7 gives 007.
        /// </summary>
        public int TransacaoCheque(decimal dValorTransacao,
            int iNumeroCupom, out int iNumeroControle, int iQuantidadeDeCheques,
            int iPeriodicidadeDeCheques, DateTime dtDataPrimeiroCheque, int iCarenciaPrimeiroCheque)
        {
            int Retorno;
            iNumeroControle = 0;

            if (!CarregaDLL())
            {
                return 11;
            }

            dllTransacaoCheque
                = (_TransacaoCheque)GetDelegateFromDLL("TransacaoCheque", typeof(_TransacaoCheque));

            StringBuilder SValorTransacao =
                new StringBuilder(FormataValorDPOS(12, dValorTransacao));
            StringBuilder SNumeroCupom =
                new StringBuilder(string.Format("{0:d6}", iNumeroCupom));
            StringBuilder SNumeroControle = new StringBuilder("0000000");
            StringBuilder SQuantidadeDeCheques =
                new StringBuilder(string.Format("{0:d2}", iQuantidadeDeCheques));
            // Six digits are used for the periodicity, so 30 becomes 000030, unlike the two-digit
            // count before it.
            StringBuilder SPeriodicidadeDeCheques =
                new StringBuilder(string.Format("{0:d6}", iPeriodicidadeDeCheques));
            StringBuilder SDataPrimeiroCheque =
                new StringBuilder(FormataDataDPOS(dtDataPrimeiroCheque));
            StringBuilder SCarenciaPrimeiroCheque =
                new StringBuilder(string.Format("{0:d3}", iCarenciaPrimeiroCheque));

            // The seven buffers are passed in the order the _TransacaoCheque delegate declares,
            // and only SNumeroControle is read back afterwards.
            Retorno =
                dllTransacaoCheque(SValorTransacao, SNumeroCupom, SNumeroControle, SQuantidadeDeCheques, SPeriodicidadeDeCheques,
                SDataPrimeiroCheque, SCarenciaPrimeiroCheque);

            if (Retorno == 0)
            {
                iNumeroControle
                    = Conversor.ToIntDef(SNumeroControle.ToString(), 0);
            }

            if (!bManterDLLCarregada)
            {
                DescarregaDLL();
            }

            return Retorno;
        }
        #endregion

        #region RECARGA DE CELULAR PRÉ-PAGO
        /// <summary>
        /// Follows the same three-buffer steps as the card transactions, against the
        /// TransacaoCelular export, with the amount as 12 cent digits and the coupon as 6.
        /// </summary>
        public int TransacaoCelular(decimal dValorTransacao,
            int iNumeroCupom, out int iNumeroControle)
        {
            int Retorno;
            iNumeroControle = 0;

            if (!CarregaDLL())
            {
                return 11;
            }

            dllTransacaoCelular
                = (_TransacaoCelular)GetDelegateFromDLL("TransacaoCelular", typeof(_TransacaoCelular));

            StringBuilder SValorTransacao =
                new StringBuilder(FormataValorDPOS(12, dValorTransacao));
            StringBuilder SNumeroCupom =
                new StringBuilder(string.Format("{0:d6}", iNumeroCupom));
            StringBuilder SNumeroControle = new StringBuilder("0000000");

            Retorno =
                dllTransacaoCelular(SValorTransacao, SNumeroCupom, SNumeroControle);

            if (Retorno == 0)
            {
                iNumeroControle
                    = Conversor.ToIntDef(SNumeroControle.ToString(), 0);
            }

            if (!bManterDLLCarregada)
            {
                DescarregaDLL();
            }

            return Retorno;
        }

        /// <summary>
        /// Sends only a zero-filled control buffer. On a 0 return, whatever the library leaves in
        /// that buffer becomes iNumeroControle.
        /// </summary>
        public int TransacaoCancelamentoCelular(out int iNumeroControle)
        {
            int Retorno;
            iNumeroControle = 0;

            if (!CarregaDLL())
            {
                return 11;
            }

            dllTransacaoCancelamentoCelular
                = (_TransacaoCancelamentoCelular)GetDelegateFromDLL("TransacaoCancelamentoCelular", typeof(_TransacaoCancelamentoCelular));

            StringBuilder SNumeroControle = new StringBuilder("0000000");

            Retorno =
                dllTransacaoCancelamentoCelular(SNumeroControle);

            if (Retorno == 0)
            {
                iNumeroControle
                    = Conversor.ToIntDef(SNumeroControle.ToString(), 0);
            }

            if (!bManterDLLCarregada)
            {
                DescarregaDLL();
            }

            return Retorno;
        }
        #endregion

        #region CANCELAMENTO DE GARANTIA DE CHEQUE
        /// <summary>
        /// Sends the amount as 12 cent digits and a control buffer; this call takes no coupon
        /// number.
        /// </summary>
        public int TransacaoCancelamentoGarantiaCheque(decimal dValorTransacao,
            out int iNumeroControle)
        {
            int Retorno;
            iNumeroControle = 0;

            if (!CarregaDLL())
            {
                return 11;
            }

            dllTransacaoCancelamentoGarantiaCheque
                = (_TransacaoCancelamentoGarantiaCheque)
                GetDelegateFromDLL("TransacaoCancelamentoGarantiaCheque", typeof(_TransacaoCancelamentoGarantiaCheque));

            StringBuilder SValorTransacao =
                new StringBuilder(FormataValorDPOS(12, dValorTransacao));
            StringBuilder SNumeroControle =
                new StringBuilder("0000000");

            Retorno =
                dllTransacaoCancelamentoGarantiaCheque(SValorTransacao, SNumeroControle);

            if (Retorno == 0)
            {
                iNumeroControle
                    = Conversor.ToIntDef(SNumeroControle.ToString(), 0);
            }

            if (!bManterDLLCarregada)
            {
                DescarregaDLL();
            }

            return Retorno;
        }
        #endregion

        #region CANCELAMENTO DE PAGAMENTO
        /// <summary>
        /// Like the mobile cancellation, only the control buffer is exchanged, and a nonzero return
        /// leaves iNumeroControle at 0.
        /// </summary>
        public int TransacaoCancelamentoPagamento(out int iNumeroControle)
        {
            int Retorno;
            iNumeroControle = 0;

            if (!CarregaDLL())
            {
                return 11;
            }

            dllTransacaoCancelamentoPagamento
                = (_TransacaoCancelamentoPagamento)GetDelegateFromDLL("TransacaoCancelamentoPagamento",
                typeof(_TransacaoCancelamentoPagamento));

            StringBuilder SNumeroControle = new StringBuilder("0000000");

            Retorno =
                dllTransacaoCancelamentoPagamento(SNumeroControle);

            if (Retorno == 0)
            {
                iNumeroControle
                    = Conversor.ToIntDef(SNumeroControle.ToString(), 0);
            }

            // Uses the same unload rule as the other transactions, so with bManterDLLCarregada
            // false the module and its callbacks are set up again on the next call.
            if (!bManterDLLCarregada)
            {
                DescarregaDLL();
            }
            return Retorno;
        }
        #endregion
    }
}
