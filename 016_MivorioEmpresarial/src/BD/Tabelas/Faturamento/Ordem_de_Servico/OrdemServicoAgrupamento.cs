namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.Ordem_de_Servico
{
    /// <summary>A service order being grouped into another one (frm_Ordem_Servico_Agrupamento).</summary>
    public class OrdemServicoAgrupamento
    {
        public int CodigoOrdem { get; set; }
    }
}
