using System.Collections.Generic;

namespace Mivorio.Empresarial.Negocios.Servicos.Interfaces
{
    /// <summary>The materials' IBS/CBS tax classifications as frm_Materiais_Manutencao imports them.</summary>
    public interface IMaterialClassificacaoTributariaIbsCbsServico
    {
        ServicoResposta ImportarDadosApiBigDataNcm(List<int> codigosMateriais, string classificacaoExcecao);
    }
}
