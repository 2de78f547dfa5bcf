using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento
{
    /// <summary>A branch's quotation settings (TBL_CONFIGURACOES_ORCAMENTOS) that the counter quotation screen checks.</summary>
    [Table("TBL_CONFIGURACOES_ORCAMENTOS")]
    public class ConfiguracaoOrcamento
    {
        [Column("CD_EMPRESA"), PrimaryKey(1)]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL"), PrimaryKey(2)]
        public int CodigoFilial { get; set; }

        /// <summary>The wallet must be one the payment form allows.</summary>
        [Column("X_VALIDAR_CARTEIRA_FORMA_PAGAMENTO")]
        public bool ValidarCarteiraFormaPagamento { get; set; }

        /// <summary>The quotation items take a commission.</summary>
        [Column("X_HABILITAR_COMISSAO")]
        public bool HabilitaComissao { get; set; }
    }
}
