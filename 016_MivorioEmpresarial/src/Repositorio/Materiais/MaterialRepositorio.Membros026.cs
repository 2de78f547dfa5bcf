using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Materiais
{
    /// <summary>The material updates the import screens call.</summary>
    public partial class MaterialRepositorio
    {
        /// <summary>Activates or deactivates the material (TBL_MATERIAIS.X_ATIVO), as the import screens do for an inactive product.</summary>
        public void AlterarStatusMaterial(int codigoMaterial, bool ativo)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute("UPDATE TBL_MATERIAIS SET X_ATIVO = @ativo WHERE CD_MATERIAL = @material",
                    new DataParameter("ativo", ativo), new DataParameter("material", codigoMaterial));
        }

        /// <summary>Runs the caller's command on the program's connection and returns the rows it touched.</summary>
        public int ExecutarComando(string comando)
        {
            using (var contexto = new BancoContexto())
                return contexto.ExecutarComando(comando);
        }

        /// <summary>The last item number of the service's supplier codes (TBL_SERVICO_FORNECEDOR.CD_ITEM); 0 when it has none (the screen adds one).</summary>
        public int ObterCodigoProximoIndiceItemServicoFornecedor(int codigoServico)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int?>("SELECT MAX(CD_ITEM) FROM TBL_SERVICO_FORNECEDOR WHERE CD_SERVICO = @servico",
                    new DataParameter("servico", codigoServico)).FirstOrDefault() ?? 0;
        }

        /// <summary>The system's service (CD_SERVICO) registered for a supplier's service code, as an imported file names it; "" when none.</summary>
        public string ObterCodigoServicoSistema(string codigoServicoFornecedor)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int?>("SELECT CD_SERVICO FROM TBL_SERVICO_FORNECEDOR WHERE CD_SERVICO_FORNECEDOR = @codigo ORDER BY CD_ID",
                    new DataParameter("codigo", (codigoServicoFornecedor ?? "").Trim())).FirstOrDefault()?.ToString() ?? "";
        }

        /// <summary>
        /// Writes the material's new replacement cost into the technical sheets that use it as a component with the
        /// replacement-cost rule (TBL_MATERIAIS_FICHA_TECNICA, CD_TIPO_CUSTO 4 "Custo Reposição"), as the material screen saves it.
        /// </summary>
        public void AtualizarValorReposicaoFichaTecnicaEntradas(decimal valor, int codigoMaterial)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute("UPDATE TBL_MATERIAIS_FICHA_TECNICA SET VL_CUSTO = @valor WHERE CD_MATERIAL_FICHA_TECNICA = @material AND CD_TIPO_CUSTO = @reposicao",
                    new DataParameter("valor", valor), new DataParameter("material", codigoMaterial), new DataParameter("reposicao", "4"));
        }
    }
}
