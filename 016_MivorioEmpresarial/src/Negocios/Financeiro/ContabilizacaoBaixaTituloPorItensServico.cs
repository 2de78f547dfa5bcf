using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Financeiro.Enumeradores;

namespace Mivorio.Empresarial.Negocios.Financeiro
{
    /// <summary>Where the settled title came from: a sales invoice or another note.</summary>
    public enum LancamentoSaidaOrigem
    {
        NotaFaturamento = 1,
        OutrasNotas = 2
    }

    /// <summary>
    /// Books a title settlement item by item, when no accounting procedure of the origin booked it: the database's accounting
    /// procedure (SP_CONTABIL_CONTABILIZAR lancamento, origem, filial, parcela, item), as 026's settlement screens run it.
    /// </summary>
    public class ContabilizacaoBaixaTituloPorItensServico
    {
        private readonly IRepositorioBase _repositorio;
        private readonly OrigemContabilizacao _origem;
        private readonly int _codigoLancamento;
        private readonly int _codigoItem;
        private readonly int _numeroParcela;
        private readonly LancamentoSaidaOrigem _lancamentoSaidaOrigem;
        private readonly int _codigoFilial;

        public ContabilizacaoBaixaTituloPorItensServico(IRepositorioBase repositorio, OrigemContabilizacao origem, int codigoLancamento, int codigoItem,
            int numeroParcela, LancamentoSaidaOrigem lancamentoSaidaOrigem, object contexto, int codigoFilial)
        {
            _repositorio = repositorio;
            _origem = origem;
            _codigoLancamento = codigoLancamento;
            _codigoItem = codigoItem;
            _numeroParcela = numeroParcela;
            _lancamentoSaidaOrigem = lancamentoSaidaOrigem;
            _codigoFilial = codigoFilial;
        }

        public void Contabilizar()
        {
            using (var contexto = new BancoContexto())
                contexto.Execute("EXEC SP_CONTABIL_CONTABILIZAR @lancamento, @origem, @filial, @parcela, @item",
                    new DataParameter("lancamento", _codigoLancamento), new DataParameter("origem", (int)_origem), new DataParameter("filial", _codigoFilial),
                    new DataParameter("parcela", _numeroParcela), new DataParameter("item", _codigoItem));
        }
    }
}
