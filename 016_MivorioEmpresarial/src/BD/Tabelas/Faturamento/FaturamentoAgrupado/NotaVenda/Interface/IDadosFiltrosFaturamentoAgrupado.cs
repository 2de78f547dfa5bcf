using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.FaturamentoAgrupado.NotaVenda.Interface
{
    /// <summary>What the grouped invoicing of sales notes works in: the branch, the logged user and the data access to use.</summary>
    public interface IDadosFiltrosFaturamentoAgrupado
    {
        int CodigoEmpresa { get; set; }
        int CodigoFilial { get; set; }
        int CodigoUsuarioLogado { get; set; }
        IRepositorioBase ContextoRepositorio { get; set; }
        BancoContexto ContextoLinq { get; set; }
    }
}
