using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Filial;

namespace Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
{
    /// <summary>The technicians' agronomic prescription blocks (TBL_EMPRESAS_FILIAIS_RECEITAS_CREA) the prescription screen numbers from.</summary>
    public partial class EmpresaRepositorio
    {
        /// <summary>The technician's active block (X_INATIVA = 0) in the branch, or null.</summary>
        public ConfiguracaoReceitaCrea ObterReceitasCreaConfiguracao(int codigoResponsavel, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Consultar<ConfiguracaoReceitaCrea>(
                    RepositorioBase.GerarSelect<ConfiguracaoReceitaCrea>("CD_RESPONSAVEL = @responsavel AND CD_FILIAL = @filial AND X_INATIVA = @nao"),
                    new DataParameter("responsavel", codigoResponsavel), new DataParameter("filial", codigoFilial), new DataParameter("nao", false)).FirstOrDefault();
        }

        /// <summary>Takes the next prescription number: adds one to the last number (NR_ULTIMA_RECEITA) of the technician's active block.</summary>
        public void AtualizarContadorReceituario(int codigoResponsavel)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute("UPDATE TBL_EMPRESAS_FILIAIS_RECEITAS_CREA SET NR_ULTIMA_RECEITA = NR_ULTIMA_RECEITA + 1 WHERE CD_RESPONSAVEL = @responsavel AND X_INATIVA = @nao",
                    new DataParameter("responsavel", codigoResponsavel), new DataParameter("nao", false));
        }
    }
}
