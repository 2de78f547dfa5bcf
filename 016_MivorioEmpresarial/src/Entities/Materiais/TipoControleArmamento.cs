namespace Mivorio.Empresarial.Entities.Materiais
{
    /// <summary>
    /// Whether a material is a controlled weapon or ammunition (TBL_MATERIAIS.CD_CONTROLE_ARMAMENTO:
    /// 0 none, 1 weapon, 2 ammunition, as the screens' "Arma"/"Munição" filters read it).
    /// </summary>
    public enum TipoControleArmamento
    {
        Nao = 0,
        Arma = 1,
        Municao = 2,

        // The names the screens use: a weapon is controlled by serial number, ammunition by lot.
        ControlePorSerie = Arma,
        ControlePorLote = Municao,
        Possui = Arma,
        Simples = Arma,
        Federal = Arma,
        Controlado = Arma,
        Sim = Arma,
    }
}
