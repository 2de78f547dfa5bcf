using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Repositorio.Compras
{
    /// <summary>The items, withheld taxes and instalments of a purchase entry (TBL_COMPRAS_NOTAFISCAL_ENTRADA_*), as the entry screens read them.</summary>
    public class BuscarComprasServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarComprasServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The entry's items, in item order.</summary>
        public List<NotaCompraItens> ObterNotaCompraItens(int codigoEntrada)
        {
            return _contexto.GetTable<NotaCompraItens>().Where(i => i.CodigoEntrada == codigoEntrada).OrderBy(i => i.Codigo).ToList();
        }

        /// <summary>The entry's withheld-tax rows (TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO).</summary>
        public List<NotaCompraItensRetido> ObterNotaCompraItensRetidos(int codigoEntrada)
        {
            return _contexto.GetTable<NotaCompraItensRetido>().Where(r => r.CodigoEntrada == codigoEntrada).ToList();
        }

        /// <summary>The entry's instalments, in instalment order.</summary>
        public List<NotaCompraParcela> BuscarParcelasNotaEntrada(int codigoEntrada)
        {
            return _contexto.GetTable<NotaCompraParcela>().Where(p => p.CodigoEntrada == codigoEntrada).OrderBy(p => p.NumeroParcela).ToList();
        }

        /// <summary>Deletes the entry's instalments, so they are generated again.</summary>
        public void DeletarParcelasNotaEntrada(int codigoEntrada)
        {
            _contexto.GetTable<NotaCompraParcela>().Where(p => p.CodigoEntrada == codigoEntrada).Delete();
        }
    }
}
