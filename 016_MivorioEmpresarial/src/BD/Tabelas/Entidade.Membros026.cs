using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Whether the customer gets its bank slips as PDF (TBL_ENTIDADES.X_ENVIAR_BOLETO_PDF).</summary>
    public partial class Entidade
    {
        [Column("X_ENVIAR_BOLETO_PDF")]
        public bool? BoolEnviarBoletoPdf { get; set; }
    }
}
