using System.ComponentModel;

namespace Mivorio.Empresarial.Utilitarios.Enums.Cadastros
{
    /// <summary>
    /// The kind of government body a customer is (the tax reform's government purchases); the customer screen lists
    /// these in value order and saves the chosen index in NR_TIPO_ENTE_GOVERNAMENTAL, so the index is the value.
    /// </summary>
    public enum ETipoEnteGovernamental
    {
        [Description("Não se aplica")] Nenhum = 0,
        [Description("União")] Uniao = 1,
        [Description("Estado")] Estado = 2,
        [Description("Distrito Federal")] DistritoFederal = 3,
        [Description("Município")] Municipio = 4
    }
}
