using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Armamento
{
    /// <summary>
    /// A customer's firearm registration (TBL_REGISTRO_ARMAMENTO): the weapon (material) and its serial number,
    /// the registration and its validity, and the copies of the registration and identity documents
    /// (frmRegistroArmamento's fields). The note's serial-number screen writes one per weapon sold.
    /// </summary>
    [Table("TBL_REGISTRO_ARMAMENTO")]
    public class RegistroArmamento
    {
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_CLIENTE")]
        public int CodigoCliente { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        /// <summary>The item of the note the weapon was sold on.</summary>
        [Column("CD_ITEM")]
        public int? CodigoItem { get; set; }

        [Column("CD_NOTA")]
        public int? CodigoNota { get; set; }

        [Column("NR_SERIE")]
        public string NumeroSerie { get; set; }

        [Column("DS_REGISTRO")]
        public string Registro { get; set; }

        [Column("DT_VALIDADE_REGISTRO")]
        public DateTime? DataValidadeRegistro { get; set; }

        [Column("DT_BAIXA_ARMAMENTO")]
        public DateTime? DataBaixaArmamento { get; set; }

        [Column("NR_TIPO_NEGOCIACAO")]
        public int? NumeroTipoNegociacao { get; set; }

        [Column("DS_OBS")]
        public string Observacao { get; set; }

        [Column("IM_COPIA_REGISTRO")]
        public byte[] ImgRegistro { get; set; }

        [Column("IM_COPIA_DOCUMENTO_IDENTIFICACAO")]
        public byte[] ImgDocumentoIdentificacao { get; set; }

        [Column("IM_COPIA_DOCUMENTO_IDENTIFICACAO_SECUNDARIO")]
        public byte[] ImgDocumentoIdentificacaoSecundario { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int CodigoUsuarioAtualizou { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime DataAtualizacao { get; set; }

        /// <summary>The registered weapon (CD_MATERIAL).</summary>
        [Association(ThisKey = nameof(CodigoMaterial), OtherKey = nameof(Material.Codigo), CanBeNull = true)]
        public Material Materiais { get; set; }
    }
}
