// Namespaces that the files name in using directives only: the types that stand in them in the
// larger program are not used by this part, so the namespaces are declared empty for the usings to
// resolve.
namespace Mivorio.Empresarial.IntegracaoSyn.Resources { }
namespace Mivorio.Empresarial.IntegracaoSyn.Validacoes { }
namespace Mivorio.Empresarial.IntegracaoSyn.Factorys.Lancamentos.Entrada.Base { }
namespace Mivorio.Empresarial.IntegracaoSyn.Factorys.Lancamentos.Saida.NotasSaida { }
namespace Mivorio.Empresarial.IntegracaoSyn.Entidades.Lancamentos { }
namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Validacoes { }
namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.IntegradoraSyn { }
namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Comuns { }
namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.DadosComplementares.Impostos { }
namespace Mivorio.IntegracaoSyn.Servicos { }
namespace Mivorio.IntegracaoSyn.Entidades.Relatorios.Fiscal { }
namespace Mivorio.IntegracaoSyn.Entidades.Archives { }
namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Entrada.RateioDepartamental { }
namespace Mivorio.Empresarial.BD.HQLs { }
namespace Mivorio.Empresarial.BD.Consultas { }
namespace Mivorio.Empresarial.BD.Extensoes { }
namespace Mivorio.Empresarial.BD.Tabelas.ReformaTributaria { }
namespace Mivorio.Empresarial.Entities.Impostos { }
namespace Mivorio.Empresarial.Entities.Enumeradores { }
namespace Mivorio.Empresarial.Repositorio.Repositorios.BandeiraPos { }
namespace Mivorio.Empresarial.Repositorio.Fiscal { }
namespace Mivorio.Empresarial.Repositorio.Compras { }
namespace Mivorio.Empresarial.Utilitarios.Estatico { }
