using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;

namespace Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
{
    /// <summary>Users (TBL_USUARIOS) and their links to the salespeople of the sales-force service.</summary>
    public partial class BuscarUsuarioServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarUsuarioServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        public Usuario BuscarUsuarioId(int codigoUsuario)
        {
            return _contexto.GetTable<Usuario>().FirstOrDefault(x => x.Codigo == codigoUsuario);
        }

        /// <summary>The user whose own salesperson code in the service is the given one.</summary>
        public Usuario BuscarUsuarioIdMobile(int codigoMobile)
        {
            return _contexto.GetTable<Usuario>().FirstOrDefault(x => x.CodigoMobile == codigoMobile);
        }

        /// <summary>The links of the branch to the given salesperson of the service, with the users' names.</summary>
        public List<UsuarioMobile> BuscarVinculosMobileIdMobileFilial(int codigoEmpresa, int codigoFilial, int codigoMobileApi)
        {
            return ComNome(_contexto.GetTable<UsuarioMobile>().Where(x => x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial && x.CodigoMobileApi == codigoMobileApi));
        }

        /// <summary>The branch's link of the given salesperson of the service, or null.</summary>
        public UsuarioMobile ObterUsuarioMobileCodigoMercos(int codigoEmpresa, int codigoFilial, int codigoMobileApi)
        {
            return BuscarVinculosMobileIdMobileFilial(codigoEmpresa, codigoFilial, codigoMobileApi).FirstOrDefault();
        }

        /// <summary>The branch's link of the given user, or null.</summary>
        public UsuarioMobile ObterUsuarioMobile(int codigoEmpresa, int codigoFilial, int codigoUsuario)
        {
            return ComNome(_contexto.GetTable<UsuarioMobile>().Where(x => x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial && x.CodigoUsuario == codigoUsuario)).FirstOrDefault();
        }

        /// <summary>All links of users to salespeople of the service, with the users' names.</summary>
        public List<UsuarioMobile> BuscarUsuariosVinculadosIdMobile()
        {
            return ComNome(_contexto.GetTable<UsuarioMobile>());
        }

        /// <summary>The users that sell to the customer: the user of the customer's salesperson (TBL_ENTIDADES.CD_VENDEDOR).</summary>
        public List<Usuario> BuscarUsuarioVinculadoVendedorEntidadeMercos(int codigoEntidade)
        {
            return (from e in _contexto.GetTable<Entidade>()
                    join u in _contexto.GetTable<Usuario>() on e.CodigoVendedor equals u.CodigoEntidade
                    where e.Codigo == codigoEntidade
                    select u).ToList();
        }

        private List<UsuarioMobile> ComNome(IQueryable<UsuarioMobile> vinculos)
        {
            return (from v in vinculos
                    from u in _contexto.GetTable<Usuario>().Where(u => u.Codigo == v.CodigoUsuario).DefaultIfEmpty()
                    orderby v.CodigoUsuario
                    select new UsuarioMobile
                    {
                        Codigo = v.Codigo,
                        CodigoEmpresa = v.CodigoEmpresa,
                        CodigoFilial = v.CodigoFilial,
                        CodigoUsuario = v.CodigoUsuario,
                        CodigoMobileApi = v.CodigoMobileApi,
                        NomeUsuario = u.NomeUsuario
                    }).ToList();
        }
    }
}
