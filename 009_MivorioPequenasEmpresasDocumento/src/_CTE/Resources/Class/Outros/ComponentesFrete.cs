/*
 * One named part of the freight price; ValorPrestacao holds a list of these components.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros
{
    public class ComponentesFrete
    {
        public string Nome { get; set; }
        public decimal ValorComponente { get; set; }


        public ComponentesFrete()
        {

        }
    }
}
