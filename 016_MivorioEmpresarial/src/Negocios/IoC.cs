using System;
using System.Linq;
using System.Reflection;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Ninject;
using Ninject.Modules;

namespace Mivorio.Empresarial.Negocios
{
    /// <summary>
    /// The program's Ninject kernel: screens resolve their data context with IoC.Kernel.Get(Of T);
    /// each Get gives a new context on its own connection, for the caller to keep or dispose.
    /// </summary>
    public static class IoC
    {
        private static readonly object Trava = new object();
        private static IKernel _kernel;

        public static IKernel Kernel
        {
            get
            {
                lock (Trava)
                    return _kernel ?? (_kernel = new StandardKernel(new NinjectSettings { LoadExtensions = false }, new ModuloEmpresarial()));
            }
        }

        private class ModuloEmpresarial : NinjectModule
        {
            public override void Load()
            {
                // The login's connection (ConfiguracaoConexao), not an empty DataOptions that Ninject
                // would build for the other constructor.
                Bind<BancoContexto>().ToMethod(_ => new BancoContexto()).InTransientScope();
                Bind<BancoContextoBase>().ToMethod(_ => new BancoContexto()).InTransientScope();
                Bind<IBancoContexto>().ToMethod(_ => new BancoContexto()).InTransientScope();
                Bind<IRepositorioBase>().ToMethod(_ => RepositorioBaseEmpresarial.ObterInstancia);

                // The layer's interfaces resolve to their classes by name (INomeRepositorio -> NomeRepositorio).
                foreach (var classe in TiposCarregados().Where(t => t.IsClass && !t.IsAbstract && !t.IsGenericTypeDefinition))
                    foreach (var contrato in classe.GetInterfaces().Where(i => i.Assembly == classe.Assembly && i.Name == "I" + classe.Name && !Kernel.GetBindings(i).Any()))
                        Bind(contrato).To(classe);
            }

            private static Type[] TiposCarregados()
            {
                try
                {
                    return typeof(IoC).Assembly.GetTypes();
                }
                catch (ReflectionTypeLoadException excecao)
                {
                    return excecao.Types.Where(t => t != null).ToArray();
                }
            }
        }
    }
}
