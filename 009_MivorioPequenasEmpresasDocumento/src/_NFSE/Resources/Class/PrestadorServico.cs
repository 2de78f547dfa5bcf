namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    public class PrestadorServico 
    {
        public string UF { get; set; } //(opcional)
        public int CodigoMunicipio { get; set; } //Código IBGE estado/município (opcional)
    }
}
