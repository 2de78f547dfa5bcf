namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class
{
    /// <summary>Município pelo código IBGE (7 dígitos) e nome.</summary>
    public class Municipio
    {
        public int Codigo { get; set; }
        public string Nome { get; set; }
    }
}
