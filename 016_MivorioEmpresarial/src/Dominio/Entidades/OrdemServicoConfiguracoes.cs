namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>The service-order settings of a branch (TBL_CONFIGURACOES_ORDEM_SERVICO): the document types of its entry and return notes.</summary>
    public class OrdemServicoConfiguracoes
    {
        public int? cdTipoDocumentoEntrada { get; set; }

        public int? cdTipoDocumentoDevolucao { get; set; }
    }
}
