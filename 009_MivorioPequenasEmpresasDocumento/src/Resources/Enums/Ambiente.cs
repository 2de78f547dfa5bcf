namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums
{
    /// <summary>Ambiente de emissão, com os códigos tpAmb dos layouts.</summary>
    public enum Ambiente
    {
        Producao = 1,
        Homologacao = 2
    }
}
