/*
 * Holds one integration log record. The date, company and branch codes are non-nullable, while the
 * entry code, document number, accounting origin and series are nullable. The two descriptions are
 * strings.
 */
using Mivorio.Empresarial.Entities.Financeiro.Enumeradores;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.LogIntegracaoSyn
{
    public class GeracaoLogIntegracaoSyn
    {
        public DateTime DataIntegracao { get; set; }

        public int CodigoEmpresa { get; set; }

        public int CodigoFilial { get; set; }

        public long? CodigoLancamento { get; set; }

        public long? NumeroDocumento { get; set; }

        /// <summary>
        /// Nullable, so a record can omit the accounting origin, unlike
        /// DocumentoContabil.CodigoOrigem.
        /// </summary>
        public OrigemContabilizacao? CodigoOrigemContabil { get; set; }

        public string DescricaoOrigemFiscal { get; set; }

        public int? NumeroSerie { get; set; }

        public string DescricaoOrigemTabela { get; set; }
    }
}
