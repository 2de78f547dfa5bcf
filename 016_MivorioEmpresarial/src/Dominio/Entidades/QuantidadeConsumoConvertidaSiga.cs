namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>
    /// The quantity of a product an agronomic prescription consumes (dose, package capacity, area to
    /// treat) and, once the user converts it (RS prescriptions for the Siga integration), the unit and
    /// quantity to consume.
    /// </summary>
    public class QuantidadeConsumoConvertidaSiga
    {
        public int cdMaterial { get; set; }
        public string dsMaterial { get; set; }
        public int cdUnidadeMedida { get; set; }
        public string dsUnidadeMedida { get; set; }
        public decimal nrDose { get; set; }
        public decimal nrCapacidade { get; set; }
        public decimal nrAreaTratar { get; set; }
        public int cdUnidadeMedidaConvertida { get; set; }
        public decimal nrQuantidadeASerConsumida { get; set; }
    }
}
