using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Entities.Faturamento;
using Mivorio.Empresarial.Negocios.Faturamento;
using TipoPagamento = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>The sales documents' payments, statuses and volumes the invoicing screens read and write.</summary>
    public partial class FaturamentoRepositorio
    {
        /// <summary>The document's payments with their terms, as the payment service reads them (PagamentoLancamentoServico.RetornarTodosPagamentos).</summary>
        public List<Pagamento> BuscarPagamentos(OrigemPagamento origem, TipoPagamento tipo, int codigoLancamento)
        {
            return new PagamentoLancamentoServico(origem, tipo, codigoLancamento).RetornarTodosPagamentos();
        }

        /// <summary>Sets the status (CD_STATUS) of the document of the table whose key column is campoChave, as the grouped invoicing does after generating its note.</summary>
        public void AtualizarStatusFaturamento(string tabela, string campoChave, int codigoLancamento, int status)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute($"UPDATE DBO.{tabela} SET CD_STATUS = @status WHERE {campoChave} = @codigo",
                    new DataParameter("status", status), new DataParameter("codigo", codigoLancamento));
        }

        /// <summary>
        /// Writes the number of volumes (NR_QUANTIDADE) onto the document's header and onto the company's branch's invoices
        /// generated from it (TBL_NOTAS_FATURAMENTO with its CD_ORCAMENTO or CD_PEDIDO), as the quotation screen does when the
        /// volumes change after the note was generated.
        /// </summary>
        public void AtualizarQuantidadeVolume(int codigoLancamento, int codigoEmpresa, int codigoFilial, decimal quantidadeVolumes, OrigemPagamento origem)
        {
            var (tabela, chave) = origem == OrigemPagamento.Pedido ? ("TBL_PEDIDOS", "CD_PEDIDO") : ("TBL_ORCAMENTOS", "CD_ORCAMENTO");
            using (var contexto = new BancoContexto())
            {
                var parametros = new[]
                {
                    new DataParameter("volumes", quantidadeVolumes), new DataParameter("codigo", codigoLancamento),
                    new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial)
                };
                contexto.Execute($"UPDATE DBO.{tabela} SET NR_QUANTIDADE = @volumes WHERE {chave} = @codigo AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial", parametros);
                contexto.Execute($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_QUANTIDADE = @volumes WHERE {chave} = @codigo AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial", parametros);
            }
        }

        /// <summary>The registration (TBL_ENTIDADES) of the entity with the code; null when none.</summary>
        public Entidade BuscarEntidadeLancamento(int codigoEntidade)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<Entidade>().FirstOrDefault(e => e.Codigo == codigoEntidade);
        }
    }
}
