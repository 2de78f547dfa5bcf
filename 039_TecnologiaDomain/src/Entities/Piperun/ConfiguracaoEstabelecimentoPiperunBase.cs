/*
 * Piperun settings for one establishment: login credentials, the owning establishment's id, and
 * the funnel entries that point back to this configuration.
 */
using System.Collections.Generic;

namespace Tecnologia.Domain.Entities.Piperun
{
    public class ConfiguracaoEstabelecimentoPiperunBase : Entity
    {
        public string Email { get; set; }

        public string Password { get; set; }

        public long EstabelecimentoId { get; set; }

        public List<ConfiguracaoEstabelecimentoPiperunFunilBase> Funis { get; set; }
    }
}
