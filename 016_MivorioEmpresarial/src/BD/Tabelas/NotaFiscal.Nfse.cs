using LinqToDB.Mapping;
using Mivorio.Empresarial.Entities.Faturamento.Enumeradores;
using System;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The NFS-e columns of a sales invoice, written by the NFS-e integrations.</summary>
    public partial class NotaFiscal
    {
        [Column("CD_STATUS_NFSE")]
        public StatusNfse StatusNfse { get; set; }

        /// <summary>The id the third-party NFS-e API gave the note when it was sent.</summary>
        [Column("DS_ID_RETORNO_TECNOSPEED")]
        public string IdRetornoTecnoSpeed { get; set; }

        [Column("NR_NUMERO_NFSE")]
        public string NumeroNfse { get; set; }

        [Column("NR_PROTOCOLO_NFSE")]
        public string ProtocoloNfse { get; set; }

        [Column("DS_VERIFICACAO_NFSE")]
        public string CodigoVerificacaoNfse { get; set; }

        [Column("DT_EMISSAO_NFSE")]
        public DateTime? DataEmissaoNfse { get; set; }

        [Column("X_CANCELAMENTO_NFSE")]
        public bool CancelamentoNfse { get; set; }

        [Column("DT_CANCELAMENTO_NFSE")]
        public DateTime? DataCancelamentoNfse { get; set; }
    }
}
