// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.WsPronimHomologacao
{
    public partial class BasicHttpBinding_INFSEConsultas
    {
    }
    public partial class BasicHttpBinding_INFSEGeracao
    {
    }
}
