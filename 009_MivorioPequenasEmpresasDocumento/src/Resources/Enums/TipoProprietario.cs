namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums
{
    /// <summary>tpProp do proprietário do veículo: 0 TAC agregado, 1 TAC independente, 2 outros.</summary>
    public enum TipoProprietario { }
}
