using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Filial;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>The prescriptions generated for an invoice or other note (TBL_RECEITUARIOS_GERADOS).</summary>
    public partial class FaturamentoRepositorio
    {
        /// <summary>
        /// Writes the prescription number, with the block's series and ART, on the prescriptions of the sales invoice
        /// (CD_LANCAMENTO) or, for another note, of that note (CD_LANCAMENTO_OUTRAS).
        /// </summary>
        public void AtualizarNumeroReceitaReceituario(int codigoLancamento, string numeroReceita, ConfiguracaoReceitaCrea configuracaoCrea, bool outrasNotas)
        {
            var chave = outrasNotas ? "CD_LANCAMENTO_OUTRAS" : "CD_LANCAMENTO";
            using (var contexto = new BancoContexto())
                contexto.Execute($"UPDATE TBL_RECEITUARIOS_GERADOS SET NR_RECEITA = @receita, DS_SERIE = @serie, NR_ART = @art WHERE {chave} = @lancamento",
                    new DataParameter("receita", numeroReceita), new DataParameter("serie", configuracaoCrea.Serie),
                    new DataParameter("art", configuracaoCrea.NumeroArt), new DataParameter("lancamento", codigoLancamento));
        }
    }
}
