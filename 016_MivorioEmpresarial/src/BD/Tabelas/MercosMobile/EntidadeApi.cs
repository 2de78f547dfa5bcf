/*
 * Query result for a customer or carrier as it goes to the sales-force service: the service's
 * code, names, type, tax numbers, address, classification, contact, deletion and block state,
 * segment and last change; with no Table attribute it is read by these column names.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Customer or carrier as sent to the sales-force service.</summary>
    public class EntidadeApi
    {
        [Column("CD_ENTIDADE")]
        public int Codigo { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        /// <summary>
        /// Nullable, so a record with no code in the service reads as null rather than 0.
        /// </summary>
        [Column("CD_ENTIDADE_API")]
        public long? CodigoIntegracaoMercos { get; set; }

        [Column("DS_NOME")]
        public string RazaoSocial { get; set; }

        [Column("DS_NOME_FANTASIA")]
        public string NomeFantasia { get; set; }

        [Column("DS_TIPO")]
        public string Tipo { get; set; }

        /// <summary>
        /// Reads NR_CPFCNPJ, so it may hold either document number despite its name.
        /// </summary>
        [Column("NR_CPFCNPJ")]
        public string Cnpj { get; set; }

        [Column("NR_INSCRICAO_ESTADUAL")]
        public string InscricaoEstadual { get; set; }

        [Column("NR_SUFRAMA")]
        public string Suframa { get; set; }

        [Column("DS_ENDERECO")]
        public string Rua { get; set; }

        [Column("NR_ENDERECO")]
        public string Numero { get; set; }

        [Column("DS_COMPLEMENTO")]
        public string Complemento { get; set; }

        [Column("NR_CEP")]
        public string Cep { get; set; }

        /// <summary>
        /// Despite its name it reads DS_CLASSIFICACAO, the same classification column
        /// DadosIcmsStMercosMobile reads.
        /// </summary>
        [Column("DS_CLASSIFICACAO")]
        public string NomeExcecaoFiscal { get; set; }

        [Column("DS_BAIRRO")]
        public string Bairro { get; set; }

        [Column("DS_CIDADE")]
        public string Cidade { get; set; }

        [Column("DS_UF")]
        public string Estado { get; set; }

        [Column("DS_OBSERVACAO")]
        public string Observacao { get; set; }

        [Column("DS_EMAIL")]
        public string Email { get; set; }

        [Column("NR_TELEFONE")]
        public string Telefone { get; set; }

        [Column("X_EXCLUIDO")]
        public bool Excluido { get; set; }

        /// <summary>
        /// Nullable: a record may have no segment code from the service.
        /// </summary>
        [Column("CD_SEGMENTO_API")]
        public long? SegmentoId { get; set; }

        [Column("X_BLOQUEADO")]
        public bool Bloqueado { get; set; }

        /// <summary>
        /// Nullable, so a record may carry no reason code whatever Bloqueado says.
        /// </summary>
        [Column("CD_MOTIVO_BLOQUEIO")]
        public int? MotivoBloqueio { get; set; }

        [Column("X_TRANSPORTADOR")]
        public bool Transportador { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime UltimaAlteracao { get; set; }
    }
}
