using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Estoque;

namespace Mivorio.Empresarial.Repositorio.Estoque
{
    /// <summary>Product promotions (TBL_MATERIAIS_PROMOCAO) and their links to the sales-force service.</summary>
    public class BuscaPromocoesServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscaPromocoesServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The promotions that have not ended yet.</summary>
        public List<MaterialPromocao> BuscarMateriaisPromocao()
        {
            var hoje = DateTime.Today;
            return _contexto.GetTable<MaterialPromocao>().Where(x => x.DataFim >= hoje).OrderBy(x => x.CodigoId).ToList();
        }

        /// <summary>The link of the promotion of the product (by the id of its MaterialIntegracaoApi link).</summary>
        public MaterialPromocaoApi BuscarMateriaisPromocaoIntegracaoApi(long codigoIdMaterialApi, int codigoIdPromocao, int codigoFilial)
        {
            return _contexto.GetTable<MaterialPromocaoApi>()
                            .FirstOrDefault(x => x.CodigoMaterialApi == codigoIdMaterialApi && x.CodigoIdMateriaisPromocao == codigoIdPromocao && x.CodigoFilial == codigoFilial);
        }

        public int InserirPromocaoIntegracaoApi(MaterialPromocaoApi promocao)
        {
            return _contexto.InserirOuAtualizarObjeto(promocao);
        }

        public int AtualizarPromocaoIntegracaoApi(MaterialPromocaoApi promocao)
        {
            return _contexto.Atualizar(promocao);
        }
    }
}
