using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Contabilidade;
using static Mivorio.Empresarial.Negocios.SqlNegocios;

namespace Mivorio.Empresarial.Negocios.Contabilidade
{
    /// <summary>Apportionment models (TBL_CONTABIL_MODELO_RATEIO) and their items (TBL_CONTABIL_MODELO_RATEIO_ITENS).</summary>
    public class ModeloRateioServico
    {
        /// <summary>The items of the model.</summary>
        public List<ModeloRateioItens> BuscarQuantidadeItensModeloRateio(int codigoModelo)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<ModeloRateioItens>().Where(i => i.CodigoModelo == codigoModelo).OrderBy(i => i.CodigoItem).ToList();
        }

        /// <summary>
        /// Gives every item of the model an equal share of 100% (four decimals); the last item takes what
        /// rounding left, so the shares add up to 100.
        /// </summary>
        public void AtualizaPorcentagemItensModeloRateio(int codigoModelo)
        {
            var itens = Consultar<int>("SELECT CD_ITEM FROM TBL_CONTABIL_MODELO_RATEIO_ITENS WHERE CD_MODELO = @modelo ORDER BY CD_ITEM", P("modelo", codigoModelo));
            if (itens.Count == 0)
                return;

            var parte = Math.Round(100m / itens.Count, 4);
            for (var i = 0; i < itens.Count; i++)
            {
                var percentual = i == itens.Count - 1 ? 100m - parte * (itens.Count - 1) : parte;
                Executar("UPDATE TBL_CONTABIL_MODELO_RATEIO_ITENS SET NR_PERCENTUAL = @percentual WHERE CD_MODELO = @modelo AND CD_ITEM = @item",
                    P("percentual", percentual), P("modelo", codigoModelo), P("item", itens[i]));
            }
        }
    }
}
