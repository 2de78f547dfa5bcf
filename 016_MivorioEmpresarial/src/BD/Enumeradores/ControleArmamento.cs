namespace Mivorio.Empresarial.BD.Enumeradores
{
    /// <summary>
    /// The firearm control of a product (TBL_MATERIAIS.CD_CONTROLE_ARMAMENTO) as the item screens compare the column:
    /// the values of Entities.Materiais.TipoControleArmamento (0 none, 1 weapon, 2 ammunition).
    /// </summary>
    public enum ControleArmamento
    {
        Nao = 0,
        Arma = 1,
        Municao = 2,

        // A controlled product, in the screens' words, is a weapon.
        Controlado = Arma,
        Sim = Arma
    }
}
