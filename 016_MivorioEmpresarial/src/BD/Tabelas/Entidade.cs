/*
 * Maps the base TBL_ENTIDADES registration, keyed by CD_ENTIDADE: address, documents,
 * registrations, contact and rural-producer data. The other Entidade parts in the document add the
 * integration columns, the 026 screen columns and the Cidades association, all on this same class
 * and table.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Person or company registration (TBL_ENTIDADES).</summary>
    [Table("TBL_ENTIDADES")]
    public partial class Entidade
    {
        [Column("CD_ENTIDADE"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("NR_ALIQUOTA_FUNRURAL")]
        public decimal AliquotaFunrural { get; set; }

        [Column("DS_BAIRRO")]
        public string Bairro { get; set; }

        [Column("DS_CEP")]
        public string CEP { get; set; }

        [Column("CD_ATIVIDADE_FEDERAL")]
        public int? CodigoAtividadeFederal { get; set; }

        [Column("CD_CLASSIFICACAO")]
        public int? CodigoClassificacao { get; set; }

        /// <summary>
        /// Distinct from DescontarRetencaoFornecedorTotalNota, which maps its own column,
        /// X_DESCONTAR_RETENCAO_FORNECEDOR_TOTAL_NF. Set whichever one the screen in question
        /// reads.
        /// </summary>
        [Column("X_DESCONTAR_RETENCAO_TOTAL_NOTA")]
        public bool DescontarRetencaoTotalNota { get; set; }

        [Column("DS_COMPLEMENTO")]
        public string DescricaoComplemento { get; set; }

        [Column("DS_EMAIL")]
        public string Email { get; set; }

        /// <summary>
        /// DS_ENDERECO here and DS_LOGRADOURO below are separate columns, and both are mapped.
        /// </summary>
        [Column("DS_ENDERECO")]
        public string Endereco { get; set; }

        [Column("DS_INSCRICAO_ESTADUAL")]
        public string InscricaoEstadual { get; set; }

        [Column("DS_INSCRICAO_MUNICIPAL")]
        public string InscricaoMunicipal { get; set; }

        [Column("DS_LOGRADOURO")]
        public string Logradouro { get; set; }

        [Column("DS_NOME")]
        public string Nome { get; set; }

        /// <summary>
        /// The document is kept in two columns, formatted here and without formatting in the next
        /// one. Nothing in this mapping keeps them in step, so change both together.
        /// </summary>
        [Column("NR_CPFCNPJ")]
        public string NumeroCPFCNPJ { get; set; }

        [Column("NR_CPFCNPJSEM_FORMATACAO")]
        public string NumeroCPFCNPJSemFormatacao { get; set; }

        [Column("NR_DDD")]
        public string NumeroDdd { get; set; }

        /// <summary>
        /// Null when the address has no number.
        /// </summary>
        [Column("NR_ENDERECO")]
        public int? NumeroEndereco { get; set; }

        [Column("NR_INDICADOR_INSCRICAO_ESTADUAL")]
        public int NumeroIndicadorInscricaoEstadual { get; set; }

        [Column("NR_INSCRICAO_PRODUTOR")]
        public string NumeroInscricaoProdutor { get; set; }

        /// <summary>
        /// A plain flag, set apart from the producer's registration number and the Funrural rate
        /// above.
        /// </summary>
        [Column("X_PRODUTOR_RURAL")]
        public bool ProdutorRural { get; set; }

        [Column("DS_SITE")]
        public string Site { get; set; }

        [Column("DS_SUFRAMA")]
        public string Suframa { get; set; }

        [Column("DS_TELEFONE")]
        public string Telefone { get; set; }
    }
}
