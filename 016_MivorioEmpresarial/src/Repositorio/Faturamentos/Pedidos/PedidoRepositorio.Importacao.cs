using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD.Tabelas.Temporarias;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos
{
    /// <summary>The user's rows of the launch import, which the import finalizes order by order.</summary>
    public partial class PedidoRepositorio
    {
        /// <summary>The user's rows of TMP_IMPORTAR_LANCAMENTOS, those of each imported document together (ordered by CD_IMPORTACAO).</summary>
        public List<ImportarLancamento> BuscarLancamentosTemporarios(int codigoUsuario)
        {
            return _contexto.GetTable<ImportarLancamento>().Where(l => l.CodigoUsuario == codigoUsuario).OrderBy(l => l.CodigoImportacao).ToList();
        }
    }
}
