/*
 * Plain holder for the module title, form name, table and view that FormBase.InformacaoModulo
 * shows in a message box.
 */
namespace Mivorio.FormBase
{
    public class ModuloFormulario
    {
        public string FormName { get; set; }
        public string Title { get; set; }
        public string Tabela { get; set; }
        public string View { get; set; }

        public ModuloFormulario()
        {
        }

    }
}
