/*
 * Keeps one shared list of open notification popups, creates each new popup at the next slot, and
 * restacks the rest when one closes. The list is static, so all callers share it. A popup's index
 * is its position in the list, which is passed in at creation and recomputed on every close.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using static Mivorio.Empresarial.Entities.NotificacaoForm;

namespace Mivorio.FormBase
{
    public sealed class NotificacaoFormSingleton
    {
        private static NotificacaoFormSingleton _instancia = null;
        private static List<NotificacaoForm> _notificacoes = new List<NotificacaoForm>();

        private NotificacaoFormSingleton()
        {

        }

        private static void AtualizarFila(NotificacaoForm notificao)
        {
            _notificacoes.Remove(notificao);
            // For example, with popups at slots 0, 1 and 2, closing slot 0 leaves two popups,
            // which move to slots 0 and 1, each 118 pixels higher.
            _notificacoes.ToList().ForEach(x => x.DefinirLocalizacaoTela(_notificacoes.IndexOf(x)));
        }

        public static NotificacaoFormSingleton Instancia
        {
            get
            {
                // The instance is created on the first read of Instancia and reused on every later
                // read.
                if (_instancia == null)
                {
                    _instancia = new NotificacaoFormSingleton();
                }
                return _instancia;
            }
        }

        public void ExibirNotificacao(string mensagem, TipoNotificacao tipoNotificacao, Action funcaoExecutar, int altura,
                                int largura, Action acaoSim, Action acaoNao, int codigoUsuario = 0)
        {
            NotificacaoForm notificacao;

            // Only AvisoChat uses the overload with the user code. Every other type gets the
            // Sim/Não actions instead.
            if(tipoNotificacao == TipoNotificacao.AvisoChat)
            {
                notificacao = new NotificacaoForm(mensagem, tipoNotificacao, funcaoExecutar,
                altura, largura, _notificacoes.Count, codigoUsuario);
            }
            else
            {
                notificacao = new NotificacaoForm(mensagem, tipoNotificacao, funcaoExecutar,
                altura, largura, _notificacoes.Count, acaoSim, acaoNao);
            }

            notificacao.FechamentoEvento += AtualizarFila;
            _notificacoes.Add(notificacao);
            notificacao.ExibirTela();
        }
    }
   
}
