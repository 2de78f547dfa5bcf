/*
 * Wraps one UFPercurso string; Identificacao.Percurso holds a list of these.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class Percurso
    {
        public string UFPercurso { get; set; }
    }
}
