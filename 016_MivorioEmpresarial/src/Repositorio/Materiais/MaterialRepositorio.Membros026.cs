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

        /// <summary>
        /// The observations (DS_OBSERVACOES) of the tax-grid items that apply to the order's materials: the grid of each
        /// material (TBL_MATERIAIS.CD_GRADE_TRIBUTARIA) for the customer's state and classification, each text once, in item
        /// order, joined with ", "; "" when none applies.
        /// </summary>
        public string ObterObservacaoGradeTributaria(int codigoPedido)
        {
            using (var contexto = new BancoContexto())
            {
                var observacoes = contexto.Query<string>(
                    "SELECT GI.DS_OBSERVACOES FROM TBL_PEDIDOS_ITENS PI " +
                    "INNER JOIN TBL_PEDIDOS P ON P.CD_PEDIDO = PI.CD_PEDIDO " +
                    "INNER JOIN TBL_ENTIDADES E ON E.CD_ENTIDADE = P.CD_CLIENTE " +
                    "INNER JOIN TBL_ENDERECO_CIDADES C ON C.CD_CIDADE = E.CD_CIDADE " +
                    "INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = PI.CD_MATERIAL " +
                    "INNER JOIN TBL_GRADE_TRIBUTARIA_ITENS GI ON GI.CD_GRADE = M.CD_GRADE_TRIBUTARIA AND GI.CD_ESTADO = C.CD_ESTADO AND GI.CD_CLASSIFICACAO = E.CD_CLASSIFICACAO " +
                    "WHERE PI.CD_PEDIDO = @pedido ORDER BY PI.CD_ITEM",
                    new DataParameter("pedido", codigoPedido)).ToList();
                return string.Join(", ", observacoes.Where(o => !string.IsNullOrWhiteSpace(o)).Select(o => o.Trim()).Distinct());
            }
        }
    }
}
