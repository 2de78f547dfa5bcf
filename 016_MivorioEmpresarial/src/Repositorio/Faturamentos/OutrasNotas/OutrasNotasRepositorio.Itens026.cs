using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
{
    /// <summary>The other notes' item updates of the serial-number and cost-apportionment screens.</summary>
    public partial class OutrasNotasRepositorio
    {
        /// <summary>Writes the serial number onto the firearm registration of the note's item (TBL_REGISTRO_ARMAMENTO by CD_NOTA and CD_ITEM).</summary>
        public void AtualizarSerieArmamento(int codigoNota, int codigoItem, string numeroSerie)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute("UPDATE TBL_REGISTRO_ARMAMENTO SET NR_SERIE = @serie, DT_ATUALIZACAO = GETDATE() WHERE CD_NOTA = @nota AND CD_ITEM = @item",
                    new DataParameter("serie", numeroSerie), new DataParameter("nota", codigoNota), new DataParameter("item", codigoItem));
        }

        /// <summary>
        /// Recomputes the item's operation cost (TBL_NOTAS_EMITIDAS_ITENS.VL_CUSTO_OPERACAO) by the nature's cost rule (its
        /// DS_REGRA_CUSTO_OPERACAO without the "@" marks), its names mapped onto the other notes' item columns as the cost
        /// procedure of the notes does it (VL_OUTROS → VL_OUTRAS, VL_FRETENF → VL_FRETE, VL_DESCONTO+ → VL_DESCONTO_RATEADO+,
        /// the other expenses as 0, VL_FCP → VL_FCP_ICMS, decimal commas as points).
        /// </summary>
        public void AtualizarValorCustoOperacaoRateio(int codigoNota, string regraCustoOperacao, int codigoItem)
        {
            var regra = (regraCustoOperacao ?? "").Trim();
            if (regra == "")
                return;
            regra = regra.Replace("VL_OUTROS", "VL_OUTRAS").Replace("VL_FRETENF", "VL_FRETE").Replace("VL_DESCONTO+", "VL_DESCONTO_RATEADO+")
                .Replace("VL_OUTRAS_DESPESAS", "0").Replace("VL_DESPESAS_ACESSORIAS", "0").Replace("VL_FCP", "VL_FCP_ICMS").Replace(",", ".");
            using (var contexto = new BancoContexto())
                contexto.Execute($"UPDATE TBL_NOTAS_EMITIDAS_ITENS SET VL_CUSTO_OPERACAO = {regra} WHERE CD_NOTA = @nota AND CD_ITEM = @item",
                    new DataParameter("nota", codigoNota), new DataParameter("item", codigoItem));
        }
    }
}
