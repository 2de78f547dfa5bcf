using System;
using System.Collections.Generic;
using Mivorio.Empresarial.Entities.Integracoes.Duimp.ItemDuimp;

namespace Mivorio.Empresarial.Entities.Integracoes.Duimp
{
    /// <summary>
    /// A DUIMP as the portal returns it (GET duimp/{numero}/{versao}). The items come only as links;
    /// ItemDuimpRetornos is filled by the caller, one item request per link.
    /// </summary>
    public class DuimpRetorno
    {
        public IdentificacaoDuimp Identificacao { get; set; }
        public List<ItemLinkDuimp> Itens { get; set; } = new List<ItemLinkDuimp>();
        public List<object> Adicoes { get; set; } = new List<object>();
        public TributosDuimp Tributos { get; set; }
        public List<ItemDuimpRetorno> ItemDuimpRetornos { get; set; } = new List<ItemDuimpRetorno>();
    }

    public class IdentificacaoDuimp
    {
        public string NumeroDI { get; set; }
        public DateTime DataRegistro { get; set; }
        public string InformacaoComplementar { get; set; }
        public ImportadorDuimp Importador { get; set; }
    }

    public class ImportadorDuimp
    {
        /// <summary>CPF or CNPJ of the importer.</summary>
        public string Ni { get; set; }
    }

    public class ItemLinkDuimp
    {
        /// <summary>Address of the item, relative to the API root.</summary>
        public string Link { get; set; }
    }

    public class TributosDuimp
    {
        public MercadoriaTributosDuimp Mercadoria { get; set; }
    }

    public class MercadoriaTributosDuimp
    {
        public decimal ValorTotalLocalEmbarqueBrl { get; set; }
    }
}
