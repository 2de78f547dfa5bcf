using System.Collections.Generic;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
{
    /// <summary>
    /// Answer of the product catalogue look-up by EAN or description
    /// (Mivorio.CatalogoProdutoEan.CatalogoProdutoEan(Of DadosCatalogoProdutoEan)).
    /// </summary>
    public class DadosCatalogoProdutoEan
    {
        public ResultadoCatalogoDto Results { get; set; }
    }

    public class ResultadoCatalogoDto
    {
        public List<ProdutoDto> Registros { get; set; }
    }

    /// <summary>
    /// One catalogue product; the Codigo* members are filled by the caller with the codes linked in
    /// the customer's database.
    /// </summary>
    public class ProdutoDto
    {
        public string CodigoBarra { get; set; }
        public string NomeMaterial { get; set; }
        public string NumeroNcm { get; set; }
        public string NumeroCest { get; set; }
        public BrandDto Brands { get; set; }
        public ClassificationDto Classifications { get; set; }
        public GrammageDto Grammages { get; set; }
    }

    public class BrandDto
    {
        public string NomeMarca { get; set; }
        public string CodigoMarca { get; set; }
    }

    public class ClassificationDto
    {
        public string NomeClassificacao { get; set; }
        public string CodigoClassificacao { get; set; }
        public SessionDto Sessions { get; set; }
    }

    public class SessionDto
    {
        public string NomeSessao { get; set; }
        public string CodigoSessao { get; set; }
    }

    public class GrammageDto
    {
        public string MeasurementUnits { get; set; }
        public string CodigoUnidade { get; set; }
    }
}
