using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Usuarios
{
    /// <summary>
    /// The warehouses the user may move stock in: those granted to the user (TBL_USUARIOS_ACESSOS_ALMOXARIFADO,
    /// after the pattern of 026's per-user stock-nature grants, TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE); a user
    /// with no grant is not limited, as the searches that read the list treat it.
    /// </summary>
    public partial class UsuarioServico
    {
        /// <summary>The codes of the warehouses granted to the user; empty when the user is not limited.</summary>
        public List<int> RetornarCodigoAlmoxarifadoPermitidos()
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int>(
                    "SELECT CD_ALMOXARIFADO FROM TBL_USUARIOS_ACESSOS_ALMOXARIFADO WHERE CD_CODUSUARIO = @usuario ORDER BY CD_ALMOXARIFADO",
                    new DataParameter("usuario", _codigoUsuario)).ToList();
        }

        /// <summary>Whether the user may move stock in the warehouse.</summary>
        public bool ValidarPermissaoAlmoxarifado(int codigoAlmoxarifado)
        {
            var permitidos = RetornarCodigoAlmoxarifadoPermitidos();
            return permitidos.Count == 0 || permitidos.Contains(codigoAlmoxarifado);
        }
    }
}
