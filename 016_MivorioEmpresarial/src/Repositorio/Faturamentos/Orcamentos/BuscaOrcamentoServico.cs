using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.Entidades;
using Mivorio.Empresarial.Entities.Faturamento.Orcamento;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.Orcamentos
{
    /// <summary>Reads the quotations (TBL_ORCAMENTOS) for the quotation screens.</summary>
    public class BuscaOrcamentoServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscaOrcamentoServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// The quotation with that code, with the columns 026's own SQL reads from TBL_ORCAMENTOS (payment form,
        /// situation); null when there is none. The screens use it to remove the payments of a quotation whose
        /// instalments fell below the minimum.
        /// </summary>
        public Orcamento ObterOrcamento(int codigoOrcamento)
        {
            return _contexto.Query(
                    leitor => new Orcamento
                    {
                        Codigo = Convert.ToInt32(leitor.GetValue(0)),
                        CodigoFormaPagamento = leitor.IsDBNull(1) ? 0 : Convert.ToInt32(leitor.GetValue(1)),
                        CodigoStatusSituacao = leitor.IsDBNull(2) ? 0 : Convert.ToInt32(leitor.GetValue(2)),
                    },
                    "SELECT CD_ORCAMENTO, CD_FORMA_PAGAMENTO, CD_STATUS_SITUACAO FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO = @orcamento",
                    new DataParameter("orcamento", codigoOrcamento))
                .FirstOrDefault();
        }

        /// <summary>The quotation's items (TBL_ORCAMENTOS_ITENS) with their quantity, in item order, as the screens reprice them.</summary>
        public List<OrcamentoItem> ObterOrcamentoItens(int codigoOrcamento)
        {
            return _contexto.Consultar<OrcamentoItem>(
                "SELECT CD_ORCAMENTO AS CodigoOrcamento, CD_ITEM AS CodigoItem, CD_MATERIAL AS CodigoMaterial, CD_CME AS CodigoCme, NR_QUANTIDADE AS Quantidade " +
                "FROM TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = @orcamento ORDER BY CD_ITEM",
                new DataParameter("orcamento", codigoOrcamento));
        }

        /// <summary>
        /// Recomputes the discount value of the quotation's items from their discount share after the price table changed
        /// (VL_DESCONTO = unit price x quantity x PR_DESCONTO / 100, to cents).
        /// </summary>
        public void AtualizaValoresDescontoItens(int codigoOrcamento)
        {
            _contexto.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET VL_DESCONTO = ROUND(VL_UNITARIO * NR_QUANTIDADE * ISNULL(PR_DESCONTO, 0) / 100, 2) WHERE CD_ORCAMENTO = @orcamento",
                new DataParameter("orcamento", codigoOrcamento));
        }
    }
}
