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

        /// <summary>The branch's e-Doc address (TBL_CONFIGURACOES_EDOC_CLIENTES.DS_URL).</summary>
        public string Url { get; set; }

        /// <summary>The user's e-Doc access key (TBL_USUARIOS.DS_CHAVE_ACESSO_WS_EDOC).</summary>
        public string ChaveAcesso { get; set; }

        /// <summary>The e-Doc categories the branch files its slips, DANFEs and XMLs under (DS_BOLETO, DS_DANFE, DS_XML).</summary>
        public string CategoriaBoleto { get; set; }
        public string CategoriaDanfe { get; set; }
        public string CategoriaXml { get; set; }
    }
}
