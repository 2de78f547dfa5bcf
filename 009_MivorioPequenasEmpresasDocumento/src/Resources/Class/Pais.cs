namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class
{
    /// <summary>País pelo código do BACEN (1058 Brasil) e nome.</summary>
    public class Pais
    {
        public int Codigo { get; set; }
        public string Nome { get; set; }
    }
}
