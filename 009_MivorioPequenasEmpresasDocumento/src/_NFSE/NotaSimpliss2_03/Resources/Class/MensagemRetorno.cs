namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class
{
    /// <summary>
    /// Classe para mapeamento dos campos de mensagem de retorno.
    /// </summary>
    public class MensagemRetorno
    {
        #region Propriedades Publicas
        /// <summary>
        /// Montar o cógido da mensagem
        /// </summary>
        public string Codigo { get; set; }

        /// <summary>
        /// Montar a mensagem de retorno
        /// </summary>
        public string Mensagem { get; set; }

        /// <summary>
        /// Montar a correção do web service
        /// </summary>
        public string Correcao { get; set; }
        #endregion
    }
}
