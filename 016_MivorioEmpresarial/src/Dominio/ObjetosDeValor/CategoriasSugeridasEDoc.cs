namespace Mivorio.Empresarial.Dominio.ObjetosDeValor
{
    /// <summary>The e-Doc category suggested for each kind of document of a branch (IntegracaoEDoc.BuscarCategoriaPadrao).</summary>
    public class CategoriasSugeridasEDoc
    {
        public string categoriaFaturamento { get; set; }
        public string categoriaFinanceiro { get; set; }
        public string categoriaEstoque { get; set; }
        public string categoriaCompras { get; set; }
        public string categoriaContabilidade { get; set; }
        public string categoriaNFe { get; set; }
    }
}
