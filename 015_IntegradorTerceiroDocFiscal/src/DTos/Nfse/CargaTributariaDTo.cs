using Newtonsoft.Json;
using System;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    /// <summary>
    /// Valor and Percentual are whole numbers. Any fraction must be rounded or dropped by the
    /// caller before assignment.
    /// </summary>
    public class CargaTributariaDTo
{
    /// <summary>
    /// Valor da carga tributária aproximada
    /// </summary>
    [JsonProperty("valor")]
    public Int64 Valor { get; set; }

    /// <summary>
    /// Percentual da carga tributária aproximada
    /// </summary>
    [JsonProperty("percentual")]
    public long Percentual { get; set; }

    /// <summary>
    /// Fonte de referência da carga tributária aproximada
    /// </summary>
    [JsonProperty("fonte")]
    public string Fonte { get; set; }
}
}
