// Namespaces that the MDF-e files import and in which the code uses nothing (they exist so that
// those using directives resolve).
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Global { }
