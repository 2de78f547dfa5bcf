using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;

namespace Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
{
    /// <summary>The user's group and links, as the credit-authorisation and link screens of 026 read them.</summary>
    public partial class BuscarUsuarioServico
    {
        /// <summary>The group of the user (TBL_USUARIOS.CD_GRUPO); an empty group when the user has none.</summary>
        public UsuarioGrupo BuscarGrupoUsuario(int codigoUsuario)
        {
            return (from u in _contexto.GetTable<Usuario>()
                    join g in _contexto.GetTable<UsuarioGrupo>() on u.CodigoGrupo equals g.Codigo
                    where u.Codigo == codigoUsuario
                    select g).FirstOrDefault() ?? new UsuarioGrupo { DescricaoGrupo = string.Empty };
        }

        /// <summary>The user's links to salespeople of the sales-force service, in every company and branch, with the user's name.</summary>
        public List<UsuarioMobile> BuscarVinculosMobileUsuario(int codigoUsuario)
        {
            return ComNome(_contexto.GetTable<UsuarioMobile>().Where(x => x.CodigoUsuario == codigoUsuario));
        }
    }
}
