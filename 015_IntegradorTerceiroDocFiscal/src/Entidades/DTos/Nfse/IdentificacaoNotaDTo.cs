/*
 * Carries a single string that identifies a note.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class IdentificacaoNotaDTo
    {
        public string IdentificacaoNota { get; set; }
    }
}
