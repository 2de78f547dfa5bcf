/*
 * One Piperun funnel inside an establishment configuration, with its integration id, a description
 * and how the funnel is classified.
 */
using Tecnologia.Domain.Enums.Piperun;

namespace Tecnologia.Domain.Entities.Piperun
{
    public class ConfiguracaoEstabelecimentoPiperunFunilBase : Entity
    {
        public long IdIntegracao { get; set; }

        public string Descricao { get; set; }

        public TipoFunilPiperunEnum TipoFunilPiperun { get; set; }

        /// <summary>
        /// Id of the owning configuration, matching the navigation property below, whose Funis list
        /// holds this funnel.
        /// </summary>
        public long ConfiguracaoEstabelecimentoPiperunId { get; set; }

        public ConfiguracaoEstabelecimentoPiperunBase ConfiguracaoEstabelecimentoPiperun { get; set; }
    }
}
