using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Cadastros
{
    /// <summary>The entity updates the invoicing screens call.</summary>
    public partial class EntidadeRepositorio
    {
        /// <summary>Sets the entity's classification (TBL_ENTIDADES.CD_CLASSIFICACAO) to the one chosen among its multiple classifications.</summary>
        public void AtualizaClassificacaoEntidade(int codigoClassificacao, int codigoEntidade)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute("UPDATE TBL_ENTIDADES SET CD_CLASSIFICACAO = @classificacao WHERE CD_ENTIDADE = @entidade",
                    new DataParameter("classificacao", codigoClassificacao), new DataParameter("entidade", codigoEntidade));
        }

        /// <summary>Marks the entity as a customer or not (TBL_ENTIDADES.X_CLIENTE).</summary>
        public void AtualizarEntidadeCliente(bool cliente, int codigoEntidade)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute("UPDATE TBL_ENTIDADES SET X_CLIENTE = @cliente WHERE CD_ENTIDADE = @entidade",
                    new DataParameter("cliente", cliente), new DataParameter("entidade", codigoEntidade));
        }
    }
}
