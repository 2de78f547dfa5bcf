/*
 * Maps one audit-log row of TBL_LOG through LINQ to SQL attributes. No member carries
 * IsPrimaryKey, so no single property identifies a row.
 */
using System;
using System.Data.Linq.Mapping;

namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>
    /// A row of the audit log TBL_LOG: one changed field of one record, with its old and new value.
    /// </summary>
    [Table(Name = "TBL_LOG")]
    public class Log
    {
        [Column(Name = "CD_USUARIO")]
        public int cdUsuario { get; set; }

        /// <summary>
        /// Key of the changed record in the table named by dsTabela; being an int, it can hold only
        /// integer keys.
        /// </summary>
        [Column(Name = "CD_CHAVE_TABELA")]
        public int cdChaveTabela { get; set; }

        [Column(Name = "CD_FORMULARIO")]
        public int cdFormulario { get; set; }

        [Column(Name = "DS_FORMULARIO")]
        public string dsFormulario { get; set; }

        [Column(Name = "DS_NOMEFORM")]
        public string dsNomeform { get; set; }

        [Column(Name = "DT_LOG")]
        public DateTime dtLog { get; set; }

        [Column(Name = "DS_CAMPO")]
        public string dsCampo { get; set; }

        /// <summary>
        /// Both the current and the previous value are kept as strings, whatever the type of the
        /// field named by dsCampo.
        /// </summary>
        [Column(Name = "DS_DADOS_ATUAIS")]
        public string dsDadosAtuais { get; set; }

        [Column(Name = "DS_DADOS_ANTERIORES")]
        public string dsDadosAnteriores { get; set; }

        [Column(Name = "DS_TABELA")]
        public string dsTabela { get; set; }
    }
}
