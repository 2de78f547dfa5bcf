/*
 * Holds a traveller's quota reply read with Newtonsoft.Json, each field mapped to the JSON key in
 * its attribute.
 */
using System;
using System.Collections.Generic;
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class CotaViajante
    {
        [JsonProperty(PropertyName = "dataUltimaVenda")]
        public DateTime? DataUltimaVenda;

        [JsonProperty(PropertyName = "nomeViajante")]
        public string NomeViajante;

        [JsonProperty(PropertyName = "saldoCotaProduto")]
        public List<CotaProduto> Produtos;

        [JsonProperty(PropertyName = "valorSaldoCota")]
        public decimal SaldoCota;
    }
}
