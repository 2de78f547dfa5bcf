using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The default settings 026's import and entry screens read (its own SQL on TBL_CONFIGURACOES_PADRAO_SISTEMA).</summary>
    public partial class ConfiguracoesPadraoSistema
    {
        [Column("X_DESDOBRAMENTO_CUSTO_OBRIGATORIO")]
        public bool DesdobramentoCustoObrigatorio { get; set; }

        [Column("X_CONTA_GERENCIAL_OBRIGATORIA")]
        public bool ContaGerencialObrigatoria { get; set; }

        [Column("X_VALIDAR_CLIENTES_FILIAL")]
        public bool ValidarClientesFilial { get; set; }

        [Column("X_UTILIZAR_CODIGO_INTERNO_IMPORTACAO_XML")]
        public bool UtilizaCodigoInternoImportacaoXml { get; set; }

        /// <summary>A seller sees only the orders he made.</summary>
        [Column("X_VENDEDOR_VISUALIZA_SOMENTE_PEDIDOS_PROPRIOS")]
        public bool VendedorVisualizaSomentePedidosProprios { get; set; }
    }
}
