using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>
    /// The subscriber data of a customer of communication services (TBL_ENTIDADE_DADOS_ASSINANTE,
    /// frmDadosAssinante): subscriber code, contract and its period, terminals, state and kind of use, as
    /// the NFCom/NF-e DANFE prints them (CD_ASSINANTE, NR_CONTRATO ... NR_TIPO_UTILIZACAO).
    /// </summary>
    [Table("TBL_ENTIDADE_DADOS_ASSINANTE")]
    public class EntidadeDadosAssinante
    {
        [Column("CD_ENTIDADE"), PrimaryKey]
        public int CodigoEntidade { get; set; }

        [Column("CD_ASSINANTE")]
        public string CodigoAssinante { get; set; }

        [Column("NR_CONTRATO")]
        public string NumeroContrato { get; set; }

        [Column("DT_INICIO_CONTRATO")]
        public DateTime? DataInicioContrato { get; set; }

        [Column("DT_FIM_CONTRATO")]
        public DateTime? DataFimContrato { get; set; }

        [Column("NR_TERMINAL")]
        public string NumeroTerminal { get; set; }

        [Column("NR_TERMINAL_ADICIONAL")]
        public string NumeroTerminalAdicional { get; set; }

        /// <summary>The state (UF) of the subscription.</summary>
        [Column("DS_UF")]
        public string Estado { get; set; }

        /// <summary>The kind of use (1 to 6, the position in the screen's list).</summary>
        [Column("NR_TIPO_UTILIZACAO")]
        public int NumeroTipoUtilizacao { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int CodigoUsuarioAtualizou { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime DataAtualizacao { get; set; }
    }
}
