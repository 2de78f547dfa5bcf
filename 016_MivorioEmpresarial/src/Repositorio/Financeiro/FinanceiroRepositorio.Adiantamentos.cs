using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Finaceiro;
using Mivorio.Empresarial.Entities.Entidades;
using Mivorio.Empresarial.Entities.Financeiro;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>The entities' advances (TBL_ENTIDADES_ADIANTAMENTOS) and the payables the settlement screens read.</summary>
    public partial class FinanceiroRepositorio
    {
        /// <summary>The entity's advance movements in the company's branch (entries and exits), whose difference is its advance balance.</summary>
        public List<EntidadeAdiantamento> ObterEntidadeAdiantamento(Entidade entidade, int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Consultar<EntidadeAdiantamento>(
                    "SELECT VL_ENTRADA AS ValorEntrada, VL_SAIDA AS ValorSaida " +
                    "FROM TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial AND CD_ENTIDADE = @entidade",
                    new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial), new DataParameter("entidade", entidade.Codigo));
        }

        /// <summary>
        /// The settlements (a receivable's or a payable's, CD_LCTO_CR/CD_LCTO_CP) that used the entity's advances in the
        /// company's branch from the date the transfer's advance (CD_LCTO_TRANSFERENCIA) was posted on.
        /// </summary>
        public List<EntidadeAdiantamento> BuscarBaixasAdiantamento(int codigoEntidade, int codigoEmpresa, int codigoFilial, int codigoTransferencia)
        {
            using (var contexto = new BancoContexto())
                return contexto.Consultar<EntidadeAdiantamento>(
                    "SELECT COALESCE(CD_LCTO_CR, CD_LCTO_CP) AS CodigoLancamentoBaixa, DT_LANCAMENTO AS DataLiquidacao FROM TBL_ENTIDADES_ADIANTAMENTOS " +
                    "WHERE CD_ENTIDADE = @entidade AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial AND (CD_LCTO_CR IS NOT NULL OR CD_LCTO_CP IS NOT NULL) " +
                    "AND DT_LANCAMENTO >= (SELECT MIN(DT_LANCAMENTO) FROM TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_LCTO_TRANSFERENCIA = @transferencia) ORDER BY DT_LANCAMENTO",
                    new DataParameter("entidade", codigoEntidade), new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial),
                    new DataParameter("transferencia", codigoTransferencia));
        }

        /// <summary>The payable (TBL_FINANCEIRO_TITULOS_APAGAR), with the purchase entry it came from, or null.</summary>
        public TituloPagar ObterTituloAPagar(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<TituloPagar>().FirstOrDefault(t => t.Codigo == codigoLancamento);
        }
    }
}
