namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums
{
    /// <summary>tpRod: 1 truck, 2 toco, 3 cavalo mecânico, 4 VAN, 5 utilitário, 6 outros.</summary>
    public enum TipoRodado { }
}
