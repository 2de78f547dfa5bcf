using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Mivorio.Empresarial.Dominio.Entidades;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// The phone book (TBL_AGENDA_TELEFONICA) and the contact data of the registered entities (TBL_ENTIDADES),
    /// read through the given SQL Server connection string with the search screen's own filter.
    /// </summary>
    public class AgendaTelefonica
    {
        private readonly string _conexao;

        public AgendaTelefonica(string conexao)
        {
            _conexao = conexao;
        }

        /// <summary>The phone-book contacts matching the screen's filter, by name.</summary>
        public List<Dominio.Entidades.AgendaTelefonica> BuscarContatos(string filtro)
        {
            var contatos = new List<Dominio.Entidades.AgendaTelefonica>();
            Ler("SELECT CD_CONTATO, DS_CONTATO, NR_DDD, NR_TELEFONE, DS_EMAIL, DS_ENTIDADE FROM DBO.TBL_AGENDA_TELEFONICA" + Onde(filtro) + " ORDER BY DS_CONTATO",
                l => contatos.Add(new Dominio.Entidades.AgendaTelefonica
                {
                    CD_CONTATO = Convert.ToInt32(l["CD_CONTATO"]),
                    dsContato = Texto(l["DS_CONTATO"]),
                    nrDdd = Texto(l["NR_DDD"]),
                    nrTelefone = Texto(l["NR_TELEFONE"]),
                    dsEmail = Texto(l["DS_EMAIL"]),
                    dsEntidade = Texto(l["DS_ENTIDADE"])
                }));
            return contatos;
        }

        /// <summary>
        /// The registered entities matching the filter (the screen has already turned its contact-name condition into one
        /// on DS_FANTASIA and put the tab's letter and the entity into it), as "E" lines of the phone book.
        /// </summary>
        public List<Entidade> BuscarDadosContatoEntidades(int codigoFilial, string letra, string codigoEntidade, string filtro)
        {
            var entidades = new List<Entidade>();
            Ler("SELECT DS_ENTIDADE, DS_FANTASIA, NR_DDD, NR_TELEFONE, DS_EMAIL FROM DBO.TBL_ENTIDADES" + Onde(filtro) + " ORDER BY DS_FANTASIA",
                l => entidades.Add(new Entidade
                {
                    DS_TIPO = "E",
                    dsFantasia = Texto(l["DS_FANTASIA"]),
                    nrDdd = Texto(l["NR_DDD"]),
                    nrTelefone = Texto(l["NR_TELEFONE"]),
                    dsEmail = Texto(l["DS_EMAIL"]),
                    dsEntidade = Texto(l["DS_ENTIDADE"])
                }));
            return entidades;
        }

        private static string Onde(string filtro)
        {
            return string.IsNullOrWhiteSpace(filtro) ? "" : " WHERE " + filtro;
        }

        private static string Texto(object valor)
        {
            return valor == DBNull.Value ? null : Convert.ToString(valor);
        }

        private void Ler(string sql, Action<SqlDataReader> linha)
        {
            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand(sql, conexao))
            {
                conexao.Open();
                using (var leitor = comando.ExecuteReader())
                    while (leitor.Read())
                        linha(leitor);
            }
        }
    }
}
