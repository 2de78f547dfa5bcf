using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Bibliotecas.Criptografias;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Usuarios;
using Mivorio.Empresarial.Entities.Usuarios.Enum;
using Mivorio.Empresarial.Utilitarios;

namespace Mivorio.Empresarial.Negocios.Usuarios
{
    /// <summary>
    /// A user's rights on the screens (the rows 026's Get_Permissao_Usuario reads: the group's rights
    /// when the user has a group, else the user's own) and the main window's menus they allow.
    /// A menu item's Tag holds the names of the screens it opens ("frm_A|frm_B"); "*" marks an item
    /// the licence or the company's settings took away, which stays hidden for every user.
    /// </summary>
    public class ControleMenusServico
    {
        /// <summary>The Tag of a menu item that is not licensed or not in use here.</summary>
        public const string MenuNaoLiberado = "*";

        private int _codigoUsuario;

        /// <summary>The callers hand in the program's repository; the rows are read through the data
        /// context on the same connection entry, with the values as parameters.</summary>
        public ControleMenusServico(IRepositorioBase repositorio, int codigoUsuario)
        {
            _codigoUsuario = codigoUsuario;
        }

        /// <summary>
        /// Checks a login and password (DS_SENHA holds the password ciphered with CriptografiaServico)
        /// of an active user; from then on the rights looked up are that user's (a supervisor
        /// authorising an action). Throws when the user or the password does not match.
        /// </summary>
        public Usuario ValidarUsuario(string login, string senha)
        {
            var loginInformado = (login ?? "").Trim();
            Usuario usuario;
            using (var contexto = new BancoContexto())
                usuario = contexto.GetTable<Usuario>()
                    .Where(u => u.Login == loginInformado && u.Ativo)
                    .Select(u => new Usuario { Codigo = u.Codigo, Login = u.Login, Senha = u.Senha, CodigoGrupo = u.CodigoGrupo, Ativo = u.Ativo })
                    .FirstOrDefault();

            if (usuario == null)
                throw new Exception("Usuário não encontrado ou inativo.");
            if ((usuario.Senha ?? "") != new CriptografiaServico().Cifra(senha ?? ""))
                throw new Exception("Senha inválida.");

            _codigoUsuario = usuario.Codigo;
            return usuario;
        }

        /// <summary>The user's rights on the screen, or null when the screen has none recorded for the user.</summary>
        public PermissoesUsuario ObterPermissaoUsuarioPorFormulario(FormularioUsuarioEnum formulario)
        {
            var nomeFormulario = formulario.BuscarDescricaoEnumerador();
            return BuscarPermissoes(nomeFormulario).FirstOrDefault();
        }

        /// <summary>
        /// Hides the items of the main menu and of the toolbar that the user may not open: an item
        /// tagged "*" always; an item tagged with screen names when the user has rights recorded on
        /// them and none gives access. The master user (code 0) is refused no screen, as in
        /// ValidarPermissoesAcessoUsuario; screens with no rights recorded are decided when opened.
        /// </summary>
        public void ExecutarConfiguracao(MenuStrip menu, ToolStrip menuSuspenso)
        {
            var permissoes = BuscarPermissoes(null)
                .GroupBy(p => p.NomeFormulario ?? "", StringComparer.OrdinalIgnoreCase)
                .ToDictionary(g => g.Key, g => g.First(), StringComparer.OrdinalIgnoreCase);

            if (menu != null)
                ConfigurarItens(menu.Items, permissoes);
            if (menuSuspenso != null)
                ConfigurarItens(menuSuspenso.Items, permissoes);
        }

        private void ConfigurarItens(ToolStripItemCollection itens, IDictionary<string, PermissoesUsuario> permissoes)
        {
            foreach (ToolStripItem item in itens)
            {
                var tag = (item.Tag as string ?? "").Trim();

                if (tag == MenuNaoLiberado)
                {
                    item.Available = false;
                    continue;
                }

                if (tag.Length > 0 && _codigoUsuario != 0)
                {
                    var registradas = tag.Split('|')
                        .Select(f => f.Trim())
                        .Where(f => permissoes.ContainsKey(f))
                        .Select(f => permissoes[f])
                        .ToList();

                    if (registradas.Count > 0 && !registradas.Any(p => p.Acessar))
                        item.Available = false;
                }

                if (item is ToolStripDropDownItem suspenso)
                    ConfigurarItens(suspenso.DropDownItems, permissoes);
            }
        }

        // The rows of the user's group when the user has one (and is not the master user, whose
        // group 026 leaves empty), else the user's own; all screens when no name is given.
        private List<PermissoesUsuario> BuscarPermissoes(string nomeFormulario)
        {
            using (var contexto = new BancoContexto())
            {
                var codigoUsuario = _codigoUsuario;
                var grupo = codigoUsuario == 0
                    ? null
                    : contexto.GetTable<Usuario>().Where(u => u.Codigo == codigoUsuario).Select(u => u.CodigoGrupo).FirstOrDefault();

                if (grupo.HasValue)
                {
                    var consulta = contexto.GetTable<PermissoesGrupoUsuario>().Where(p => p.CodigoGrupo == grupo.Value);
                    if (nomeFormulario != null)
                        consulta = consulta.Where(p => p.NomeFormulario == nomeFormulario);
                    return consulta.ToList().Select(p => p.ParaUsuario(codigoUsuario)).ToList();
                }

                var permissoes = contexto.GetTable<PermissoesUsuario>().Where(p => p.CodigoUsuario == codigoUsuario);
                if (nomeFormulario != null)
                    permissoes = permissoes.Where(p => p.NomeFormulario == nomeFormulario);
                return permissoes.ToList();
            }
        }
    }
}
