/*
 * Adds the city's name, read from DS_CIDADE, to the partial Cidade mapping.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>City (TBL_ENDERECO_CIDADES): its name.</summary>
    public partial class Cidade
    {
        [Column("DS_CIDADE")]
        public string Nome { get; set; }
    }
}
