/*
 * Contract for a company with a description, a federal registration number and an active flag.
 */
namespace Tecnologia.Domain.Entities
{
    public interface IEmpresa
    {
        string Descricao { get; set; }

        string InscricaoFederal { get; set; }

        bool Ativo { get; set; }
    }
}
