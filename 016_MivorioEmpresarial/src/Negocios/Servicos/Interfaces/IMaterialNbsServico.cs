/*
 * The NBS record operations: save, which returns the record's code, delete by code, and read by
 * code.
 */
using Mivorio.Empresarial.Negocios.Dtos;

namespace Mivorio.Empresarial.Negocios.Servicos.Interfaces
{
    /// <summary>The NBS (service nomenclature) records of frm_Materiais_NBS.</summary>
    public interface IMaterialNbsServico
    {
        /// <summary>
        /// The returned code is the existing one on update, or the new one on insert.
        /// </summary>
        ServicoResposta<int> Gravar(MaterialNbsDto materialNbs);

        ServicoResposta Excluir(int codigo);

        ServicoResposta<BD.Tabelas.Estoque.Cadastros.MaterialNbs> Obter(int codigo);
    }
}
