using System;

namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>
    /// A row of the new-vehicle reference table (TBL_MATERIAIS_VEICULOS_NOVOS_VEICULO) as the vehicle data screen lists its types
    /// and species (SELECT DISTINCT CD_TIPO_VEICULO, DS_TIPO_VEICULO / CD_ESPECIE_VEICULO, DS_ESPECIE_VEICULO); the combo boxes bind
    /// these names as display and value members. Filled by column name without underscores (CD_TIPO_VEICULO fills cdTipoVeiculo).
    /// </summary>
    public class MaterialVeiculosNovosVeiculo
    {
        public int? cdTipoVeiculo { get; set; }
        public string dsTipoVeiculo { get; set; }
        public int? cdEspecieVeiculo { get; set; }
        public string dsEspecieVeiculo { get; set; }
        public DateTime? dtInicioVigencia { get; set; }
        public DateTime? dtFimVigencia { get; set; }
    }
}
