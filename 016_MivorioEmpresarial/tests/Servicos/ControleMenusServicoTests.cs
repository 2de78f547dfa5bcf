/*
 * Checks ControleMenusServico against users, forms and permission rows seeded before each test.
 * Each menu or toolbar item carries form names in its Tag. After ExecutarConfiguracao the tests
 * read Available to see which items the user's, or the user's group's, rights leave enabled. A
 * separate test covers ValidarUsuario, after which permission lookups follow the user who
 * identified.
 */
using System;
using System.Windows.Forms;
using Mivorio.Empresarial.Bibliotecas.Criptografias;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Usuarios.Enum;
using Mivorio.Empresarial.Negocios.Usuarios;
using MivorioEmpresarial.Tests.BancoDados;
using Xunit;

namespace MivorioEmpresarial.Tests.Servicos
{
    [Collection(BancoDadosColecao.Nome)]
    public class ControleMenusServicoTests
    {
        public ControleMenusServicoTests(BancoDadosFixture banco)
        {
            BancoServicos.Preparar(banco);
            // GERENTE's password is stored in ciphered form via CriptografiaServico, the form in
            // which the validation test below accepts it.
            BancoServicos.Executar($@"
INSERT INTO TBL_USUARIOS (CD_CODUSUARIO, DS_LOGIN, CD_GRUPO, DS_SENHA) VALUES
    (0, 'MASTER', NULL, NULL), (5, 'VENDAS', NULL, NULL), (6, 'CAIXA', 3, NULL),
    (7, 'GERENTE', NULL, '{new CriptografiaServico().Cifra("segredo")}');
INSERT INTO TBL_FORMULARIOS (CD_FORMULARIO, DS_NOMEFORM) VALUES
    (1, 'frm_Clientes'), (2, 'frm_Pedidos'), (3, 'frm_Pedidos_Balcao'), (4, 'frm_Autorizar_Permissoes');
INSERT INTO TBL_USUARIOS_PERMISSOES (CD_CODUSUARIO, CD_FORMULARIO, X_ACESSO, X_EXCLUIR) VALUES
    (0, 1, FALSE, FALSE), (5, 1, FALSE, FALSE), (5, 2, TRUE, FALSE), (5, 3, FALSE, FALSE),
    (6, 2, TRUE, TRUE), (7, 4, TRUE, TRUE);
INSERT INTO TBL_USUARIOS_GRUPO_PERMISSOES (CD_GRUPO, CD_FORMULARIO, X_ACESSO) VALUES (3, 2, FALSE), (3, 1, TRUE);");
        }

        /// <summary>
        /// The Tags cover the cases the tests tell apart: an empty Tag on the parent, one
        /// registered form, the "*" marker, a form absent from TBL_FORMULARIOS, and pipe-separated
        /// lists mixing granted, denied and unregistered forms.
        /// </summary>
        private static (MenuStrip Menu, ToolStrip Barra) MontarMenus()
        {
            var menu = new MenuStrip();
            var cadastros = new ToolStripMenuItem("Cadastros") { Name = "mnu_Cadastros", Tag = "" };
            cadastros.DropDownItems.Add(new ToolStripMenuItem("Clientes") { Name = "mnu_Clientes", Tag = "frm_Clientes" });
            cadastros.DropDownItems.Add(new ToolStripMenuItem("Cooperativa") { Name = "mnu_Cooperativa", Tag = "*" });
            cadastros.DropDownItems.Add(new ToolStripMenuItem("Outros") { Name = "mnu_Outros", Tag = "frm_Sem_Permissoes" });
            menu.Items.Add(cadastros);

            var barra = new ToolStrip();
            barra.Items.Add(new ToolStripButton("Pedidos") { Name = "btn_Pedido", Tag = "frm_Pedidos|frm_Pedidos_Balcao" });
            barra.Items.Add(new ToolStripButton("Clientes") { Name = "btnClientes", Tag = "frm_Clientes|frm_Clientes_Simplificado" });
            return (menu, barra);
        }

        /// <summary>
        /// Reads Available, not Visible: Visible is false for any item whose strip isn't shown on a
        /// form, which is the case for every strip here. A name Buscar can't find makes this throw
        /// NullReferenceException.
        /// </summary>
        private static bool Disponivel(ToolStrip menu, string nome) => Buscar(menu.Items, nome).Available;

        /// <summary>
        /// Depth-first search through drop-down items; returns the first item with that name, or
        /// null.
        /// </summary>
        private static ToolStripItem Buscar(ToolStripItemCollection itens, string nome)
        {
            foreach (ToolStripItem item in itens)
            {
                if (item.Name == nome)
                    return item;
                var achado = item is ToolStripDropDownItem suspenso ? Buscar(suspenso.DropDownItems, nome) : null;
                if (achado != null)
                    return achado;
            }
            return null;
        }

        [Fact]
        public void MenusSeguemOAcessoDoUsuarioEOMarcadorDeLicenca()
        {
            var (menu, barra) = MontarMenus();

            new ControleMenusServico(RepositorioBaseEmpresarial.ObterInstancia, 5).ExecutarConfiguracao(menu, barra);

            // User 5 has a row denying frm_Clientes, and the "*" item is disabled too; mnu_Outros
            // names an unregistered form and stays enabled, and so does its parent.
            Assert.False(Disponivel(menu, "mnu_Clientes"));
            Assert.False(Disponivel(menu, "mnu_Cooperativa"));
            Assert.True(Disponivel(menu, "mnu_Outros"));
            Assert.True(Disponivel(menu, "mnu_Cadastros"));
            // btn_Pedido stays enabled because frm_Pedidos is granted, though frm_Pedidos_Balcao
            // is denied; btnClientes lists a denied and an unregistered form and is disabled.
            Assert.True(Disponivel(barra, "btn_Pedido"));
            Assert.False(Disponivel(barra, "btnClientes"));
        }

        [Fact]
        public void UsuarioComGrupoSegueOsDireitosDoGrupo()
        {
            var (menu, barra) = MontarMenus();

            new ControleMenusServico(RepositorioBaseEmpresarial.ObterInstancia, 6).ExecutarConfiguracao(menu, barra);

            // User 6's own row grants frm_Pedidos, but group 3 denies it and grants frm_Clientes,
            // for which the user has no row; the expected results follow the group.
            Assert.False(Disponivel(barra, "btn_Pedido"));
            Assert.True(Disponivel(menu, "mnu_Clientes"));
        }

        [Fact]
        public void UsuarioMestreNaoPassaOMarcadorDeLicenca()
        {
            var (menu, barra) = MontarMenus();

            new ControleMenusServico(RepositorioBaseEmpresarial.ObterInstancia, 0).ExecutarConfiguracao(menu, barra);

            // User 0's row denies frm_Clientes, yet the item stays enabled, while the "*" item is
            // still disabled for this user.
            Assert.True(Disponivel(menu, "mnu_Clientes"));
            Assert.False(Disponivel(menu, "mnu_Cooperativa"));
        }

        [Fact]
        public void AutorizacaoUsaOsDireitosDoUsuarioQueSeIdentificou()
        {
            var servico = new ControleMenusServico(RepositorioBaseEmpresarial.ObterInstancia, 5);
            // User 5 has no row for the authorization form, so the lookup yields null.
            Assert.Null(servico.ObterPermissaoUsuarioPorFormulario(FormularioUsuarioEnum.AutorizacaoPermissao));

            // A wrong password and an unknown login both throw a plain Exception, and neither
            // changes whose rights the service uses, as the next null shows.
            Assert.Equal("Senha inválida.", Assert.Throws<Exception>(() => servico.ValidarUsuario("GERENTE", "errada")).Message);
            Assert.Throws<Exception>(() => servico.ValidarUsuario("NINGUEM", "segredo"));
            Assert.Null(servico.ObterPermissaoUsuarioPorFormulario(FormularioUsuarioEnum.AutorizacaoPermissao));

            // Once GERENTE validates, the service returns user 7, and later lookups use that
            // user's only row, form 4, which grants deletion.
            Assert.Equal(7, servico.ValidarUsuario("GERENTE", "segredo").Codigo);
            var permissoes = servico.ObterPermissaoUsuarioPorFormulario(FormularioUsuarioEnum.AutorizacaoPermissao);
            Assert.True(permissoes.Excluir);
        }
    }
}
