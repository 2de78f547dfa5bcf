namespace Mivorio.Empresarial.Entities
{
    /// <summary>
    /// Kinds of the notices shown by Mivorio.FormBase.NotificacaoFormSingleton (used through
    /// "using static" / "Imports ...NotificacaoForm").
    /// </summary>
    public static class NotificacaoForm
    {
        /// <summary>
        /// The kinds the notice form draws; the main screen also calls a Sucesso notice Informacao.
        /// </summary>
        public enum TipoNotificacao
        {
            Sucesso,
            Aviso,
            AvisoChat,
            Erro,
            AvisoComBotoes,
            Informacao = Sucesso
        }
    }
}
