/*
 * Holds the data of a vehicle item. Physical measures such as power, displacement, weights,
 * traction, wheelbase and capacity are kept as strings, so the caller does their formatting. Coded
 * choices such as operation, fuel, type, species, condition, colour and restriction are enums.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class Veiculo
    {
        public Operacao Operacao { get; set; }
        public string Chassi { get; set; }
        public string CorCodigo { get; set; }
        public string CorDescricao { get; set; }
        public string Potencia { get; set; }
        public string Cilindradas { get; set; }
        public string PesoLiquido { get; set; }
        public string PesoBruto { get; set; }
        public string Serie { get; set; }
        public TipoCombustivel Combustivel { get; set; }
        public string NumeroMotor { get; set; }
        public string CapacidadeMaximaTracao { get; set; }
        public string DistanciaEntreEixoa { get; set; }
        /// <summary>
        /// Both year fields are plain ints with no range check, and each stays 0 when unset.
        /// </summary>
        public int AnoModeloFabricacao { get; set; }
        public int AnoModelo { get; set; }
        public string Pintura { get; set; }
        public TipoVeiculo Tipo { get; set; }
        public Especie Especie { get; set; }
        public Vin VinCondicao { get; set; }
        public Condicao Condicao { get; set; }
        public string MarcaModelo { get; set; }
        public Cor CorDenatranCodigo { get; set; }
        public string CapacidadeMaximaLotacao { get; set; }
        public Restricao Restricao { get; set; }
    }
}
