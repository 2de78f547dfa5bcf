using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The note's XML and the service orders it came from (TBL_NOTAS_EMITIDAS).</summary>
    public partial class OutrasNotasEmitidas
    {
        [Column("IM_XML")]
        public byte[] Xml { get; set; }

        [Column("CD_ORDEM_SERVICO")]
        public int? CodigoOrdemServico { get; set; }

        [Column("CD_ORDEM_SERVICO_ENTRADA")]
        public int? CodigoOrdemServicoEntrada { get; set; }
    }
}
