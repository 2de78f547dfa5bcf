namespace Mivorio.Empresarial.Dominio.Entidades.Cidasc
{
    /// <summary>
    /// A CIDASC unit of measure of pesticides (TBL_CIDASC_AGROTOXICOS_MEDIDAS: ID_AGROTOXICO_MEDIDA, CD_UNIDADE_MEDIDA, DS_DESCRICAO),
    /// as the unit search returns the one chosen for a material unit.
    /// </summary>
    public class AgrotoxicoMedida
    {
        public int idAgrotoxicoMedida { get; set; }
        public string cdUnidadeMedida { get; set; }
        public string dsDescricao { get; set; }
    }
}
