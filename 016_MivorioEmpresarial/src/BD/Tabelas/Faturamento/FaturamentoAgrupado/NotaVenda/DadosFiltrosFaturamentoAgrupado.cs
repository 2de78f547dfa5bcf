using Mivorio.Empresarial.BD.Tabelas.Faturamento.FaturamentoAgrupado.NotaVenda.Interface;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.FaturamentoAgrupado.NotaVenda
{
    /// <summary>The filters of the grouped invoicing of sales notes, as the notes screen fills them.</summary>
    public class DadosFiltrosFaturamentoAgrupado : IDadosFiltrosFaturamentoAgrupado
    {
        public int CodigoEmpresa { get; set; }
        public int CodigoFilial { get; set; }
        public int CodigoUsuarioLogado { get; set; }
        public IRepositorioBase ContextoRepositorio { get; set; }
        public BancoContexto ContextoLinq { get; set; }
    }
}
