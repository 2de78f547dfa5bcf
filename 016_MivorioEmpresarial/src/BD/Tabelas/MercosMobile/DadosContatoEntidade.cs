/*
 * Holds a contact's name, e-mail and phone; it has no Table attribute, and its Column names are
 * the result columns it is read by.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Contact of a registration (TBL_ENTIDADES_CONTATOS).</summary>
    public class DadosContatoEntidade
    {
        [Column("DS_CONTATO")]
        public string Descricao { get; set; }

        [Column("DS_EMAIL")]
        public string Email { get; set; }

        [Column("NR_TELEFONE")]
        public string Telefone { get; set; }
    }
}
