// Namespaces that the CT-e files import and in which the code uses nothing (they exist so that
// those using directives resolve).
namespace Mivorio.PequenasEmpresas.Utilitarios.Resources.Class.Certificados { }
namespace Mivorio.PequenasEmpresas.Utilitarios.Resources.Enums.Certificados { }
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Interfaces { }
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Eventos { }
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums.Eventos { }
