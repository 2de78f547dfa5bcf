namespace Mivorio.Empresarial.Servico.DocumentosEdoc
{
    /// <summary>
    /// The e-Doc integration settings a branch and user work with (IntegracaoEDoc.BuscarDadosIntegracao),
    /// and the order and entity type a document is sent with.
    /// </summary>
    public class DadosIntegracaoEdoc
    {
        /// <summary>Documents are sent to e-Doc as soon as the invoice is authorised.</summary>
        public bool integrarAutomaticamente { get; set; }
        public string cd_Pedido { get; set; }
        public int cd_TipoRegistroEntidade { get; set; }
    }
}
