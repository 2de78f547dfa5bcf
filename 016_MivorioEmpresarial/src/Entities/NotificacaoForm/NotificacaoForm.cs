namespace Mivorio.Empresarial.Entities
{
    /// <summary>
    /// Kinds of the notices shown by Mivorio.FormBase.NotificacaoFormSingleton (used through
    /// "using static" / "Imports ...NotificacaoForm").
    /// </summary>
    public static class NotificacaoForm
    {
        /// <summary>
        /// The kinds the notice form draws, and the names the main screen calls them by:
        /// Informacao is a Sucesso notice, Alerta an Aviso, Pergunta an AvisoComBotoes (Yes/No).
        /// </summary>
        public enum TipoNotificacao
        {
            Sucesso,
            Aviso,
            AvisoChat,
            Erro,
            AvisoComBotoes,
            Informacao = Sucesso,
            Alerta = Aviso,
            Pergunta = AvisoComBotoes
        }
    }
}
