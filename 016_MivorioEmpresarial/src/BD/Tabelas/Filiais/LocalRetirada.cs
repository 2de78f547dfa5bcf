using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Filiais
{
    /// <summary>
    /// A branch's pickup location (TBL_FILIAIS_LOCAL_RETIRADA), keyed by branch and item; the columns are the
    /// ones 026's own search SQL names (FuncoesGenericasLocalRetirada); the address columns follow the names
    /// of the delivery address (TBL_ENTIDADES_ENDERECO_ENTREGA: CD_CIDADE_ENTREGA, NR_NUMERO_ENTREGA ...)
    /// with _RETIRADA.
    /// </summary>
    [Table("TBL_FILIAIS_LOCAL_RETIRADA")]
    public class LocalRetirada
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("DS_ENDERECO_RETIRADA")]
        public string EnderecoRetirada { get; set; }

        [Column("NR_NUMERO_RETIRADA")]
        public int? NumeroRetirada { get; set; }

        [Column("DS_COMPLEMENTO_RETIRADA")]
        public string ComplementoRetirada { get; set; }

        [Column("DS_BAIRRO_RETIRADA")]
        public string BairroRetirada { get; set; }

        [Column("NR_CEP_RETIRADA")]
        public string CepRetirada { get; set; }

        [Column("DS_LETRA_RETIRADA")]
        public string LetraRetirada { get; set; }

        [Column("CD_CIDADE_RETIRADA")]
        public int? CodigoCidadeRetirada { get; set; }

        /// <summary>The state registration of the location, digits only.</summary>
        [Column("NR_IE_RETIRADA")]
        public string InscricaoEstadual { get; set; }

        /// <summary>The CNPJ/CPF of the location as typed (with its punctuation).</summary>
        [Column("NR_CPFCNPJ_RETIRADA")]
        public string CpfCnpj { get; set; }

        /// <summary>The branch's default pickup location.</summary>
        [Column("X_LOCAL_RETIRADA_PADRAO")]
        public bool LocalRetiradaPadrao { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int CodigoUsuarioAtualizou { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime DataAtualizacao { get; set; }

        /// <summary>The location's city (CD_CIDADE_RETIRADA).</summary>
        [Association(ThisKey = nameof(CodigoCidadeRetirada), OtherKey = nameof(Tabelas.Cidade.Codigo), CanBeNull = true)]
        public Cidade Cidade { get; set; }
    }
}
