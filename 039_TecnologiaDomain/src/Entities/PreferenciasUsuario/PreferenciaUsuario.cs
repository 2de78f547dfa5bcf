/*
 * A stored user preference for one account: the kind of element it applies to, a model name, and
 * the preference value as a string.
 */
using Tecnologia.Domain.Enums;

namespace Tecnologia.Domain.Entities.PreferenciasUsuario
{
    public class PreferenciaUsuario : Entity
    {
        public long ContaId { get; set; }

        public string NomeModelo { get; set; }

        public TipoPreferenciaEnum TipoPreferencia { get; set; }

        public string Preferencia { get; set; }
    }
}
