/*
 * Builds the Cte payload text for IntegracaoBase, one line per record from each entity's Gerar.
 * Supplier and product records come before every segment. Each segment then writes its records,
 * group by group, in list order. No list is null-checked, so each one must exist even when it is
 * empty.
 */
using System.Text;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Cte;

namespace Mivorio.IntegracaoSyn.Integracoes
{
    public class CteIntegracao : IntegracaoBase<Lancamento>
    {
        public CteIntegracao(DadosErp dadosErp, TipoServico tipoServico) : base(dadosErp, tipoServico)
        {
        }

        protected override string GerarDados(Lancamento dados)
        {
            var dadosGerados = new StringBuilder();

            dados.Fornecedores.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
            dados.Produtos.ForEach(x => dadosGerados.AppendLine(x.Gerar()));

            // Per segment the groups are written in this order: fiscal documents, CFOP taxes,
            // product details, federal taxes, receivables, then receivable installments.
            foreach (var segmentos in dados.Segmentos)
            {
                segmentos.DocumentosFiscais.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.ImpostosCfop.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.DetalhamentosProdutos.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.ImpostosFederais.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.DuplicatasAReceber.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.DuplicatasAReceberParcelas.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
            }

            // When every list is empty, the result is an empty string and no exception is thrown.
            return dadosGerados.ToString();
        }
    }
}
