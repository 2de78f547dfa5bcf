using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Filiais;

namespace Mivorio.Empresarial.Repositorio.Filiais
{
    /// <summary>The branches' pickup locations (TBL_FILIAIS_LOCAL_RETIRADA) and the cities they name.</summary>
    public class LocalRetiradaRepositorio
    {
        private readonly BancoContextoBase _contexto;

        public LocalRetiradaRepositorio(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The branch's locations with that item code (the screens take the first).</summary>
        public List<LocalRetirada> BuscarLocalRetirada(int codigoFilial, int codigoItem)
        {
            return _contexto.GetTable<LocalRetirada>().Where(x => x.CodigoFilial == codigoFilial && x.CodigoItem == codigoItem).ToList();
        }

        public List<LocalRetirada> BuscarTodosLocaisRetiradaPorFilial(int codigoFilial)
        {
            return _contexto.GetTable<LocalRetirada>().Where(x => x.CodigoFilial == codigoFilial).ToList();
        }

        /// <summary>Inserts a new location or updates the stored one; returns its identifier (CD_ID).</summary>
        public int InserirAtualizarLocalRetirada(LocalRetirada localRetirada)
        {
            return _contexto.InserirOuAtualizarObjeto(localRetirada);
        }

        /// <summary>The branch's default pickup location (X_LOCAL_RETIRADA_PADRAO), or null when it has none.</summary>
        public LocalRetirada BuscarLocalRetiradaPadraoFilial(int codigoFilial)
        {
            return _contexto.GetTable<LocalRetirada>().Where(x => x.CodigoFilial == codigoFilial && x.LocalRetiradaPadrao).OrderBy(x => x.CodigoItem).FirstOrDefault();
        }

        /// <summary>The city with that code, or null.</summary>
        public Cidade BuscarCidade(int codigoCidade)
        {
            return _contexto.GetTable<Cidade>().FirstOrDefault(x => x.Codigo == codigoCidade);
        }
    }
}
