using System.Collections.Generic;

namespace Mivorio.Empresarial.Entities.Integracoes.Duimp.ItemDuimp
{
    /// <summary>
    /// One DUIMP item. Quantities, weights and values come as text with a dot as the decimal
    /// separator; the calculated taxes come as numbers.
    /// </summary>
    public class ItemDuimpRetorno
    {
        public IdentificacaoItemDuimp Identificacao { get; set; }
        public ProdutoItemDuimp Produto { get; set; }
        public MercadoriaItemDuimp Mercadoria { get; set; }
        public CondicaoVendaItemDuimp CondicaoVenda { get; set; }
        public TributosItemDuimp Tributos { get; set; }
        public ExportadorItemDuimp Exportador { get; set; }
    }

    public class IdentificacaoItemDuimp
    {
        public int NumeroItem { get; set; }
    }

    /// <summary>Catalogue product of the item: owner, code and version, and its NCM.</summary>
    public class ProdutoItemDuimp
    {
        public string NiResponsavel { get; set; }
        public long Codigo { get; set; }
        public long Versao { get; set; }
        public string Ncm { get; set; }
    }

    public class MercadoriaItemDuimp
    {
        public string Descricao { get; set; }
        public string UnidadeComercial { get; set; }
        public string QuantidadeComercial { get; set; }
        public string PesoLiquido { get; set; }
    }

    public class CondicaoVendaItemDuimp
    {
        public string ValorBrl { get; set; }
        public ValorBrlItemDuimp Frete { get; set; }
        public ValorBrlItemDuimp Seguro { get; set; }
    }

    public class ValorBrlItemDuimp
    {
        public string ValorBRL { get; set; }
    }

    public class TributosItemDuimp
    {
        public List<TributoCalculadoItemDuimp> TributosCalculados { get; set; } = new List<TributoCalculadoItemDuimp>();
    }

    /// <summary>One calculated tax of the item; Tipo is II, IPI, PIS or COFINS.</summary>
    public class TributoCalculadoItemDuimp
    {
        public string Tipo { get; set; }
        public MemoriaCalculoItemDuimp MemoriaCalculo { get; set; }
        public ValoresBrlItemDuimp ValoresBrl { get; set; }
    }

    public class MemoriaCalculoItemDuimp
    {
        public decimal? BaseCalculoBrl { get; set; }
        public decimal? ValorAliquota { get; set; }
    }

    public class ValoresBrlItemDuimp
    {
        public decimal? ARecolher { get; set; }
    }

    /// <summary>Foreign operator (exporter) of the item: owner's CPF/CNPJ root and operator code.</summary>
    public class ExportadorItemDuimp
    {
        public string NiOperador { get; set; }
        public string Codigo { get; set; }
    }
}
