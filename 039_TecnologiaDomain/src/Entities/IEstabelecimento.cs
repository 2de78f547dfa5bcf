/*
 * Contract for an establishment: its person type, its federal, state and municipal registrations,
 * its corporate and trade names, and head-office and active flags.
 */
using Tecnologia.Domain.Enums;

namespace Tecnologia.Domain.Entities
{
    public interface IEstabelecimento
    {
        TipoPessoaEnum Tipo { get; set; }

        string InscricaoFederal { get; set; }

        string InscricaoEstadual { get; set; }

        string InscricaoMunicipal { get; set; }

        string RazaoSocial { get; set; }

        string NomeFantasia { get; set; }

        bool Matriz { get; set; }

        bool Ativo { get; set; }
    }
}
