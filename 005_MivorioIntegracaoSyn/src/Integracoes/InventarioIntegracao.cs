/*
 * Builds inventory payload text for IntegracaoBase. It writes every product record, then every
 * inventory record, one Gerar line each.
 */
using System.Text;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Inventario;

namespace Mivorio.IntegracaoSyn.Integracoes
{
    public class InventarioIntegracao : IntegracaoBase<Lancamento>
    {
        public InventarioIntegracao(DadosErp dadosErp, TipoServico tipoServico) : base(dadosErp, tipoServico)
        {
        }

        protected override string GerarDados(Lancamento dados)
        {
            var dadosGerados = new StringBuilder();

            // Products come before inventory lines. A null Produtos or Inventario list throws
            // NullReferenceException.
            dados.Produtos.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
            dados.Inventario.ForEach(x => dadosGerados.AppendLine(x.Gerar()));

            return dadosGerados.ToString();
        }
    }
}
