using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The service line's additional text printed on the note (DS_INFO_ADICIONAL_NFE), rebuilt by the note-text rules.</summary>
    public partial class NotaFiscalServico
    {
        [Column("DS_INFO_ADICIONAL_NFE")]
        public string InformacoesAdicional { get; set; }
    }
}
