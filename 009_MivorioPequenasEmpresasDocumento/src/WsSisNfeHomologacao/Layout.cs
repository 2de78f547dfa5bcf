// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.WsSisNfeHomologacao
{
    public partial class tcDadosNota
    {
    }
    public partial class tcEstruturaDescricaoErros
    {
    }
    public partial class tcRetornoNota
    {
    }
}
