namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums
{
    /// <summary>tpCar: 0 não aplicável, 1 aberta, 2 fechada/baú, 3 granelera, 4 porta container, 5 sider.</summary>
    public enum TipoCarroceria { }
}
