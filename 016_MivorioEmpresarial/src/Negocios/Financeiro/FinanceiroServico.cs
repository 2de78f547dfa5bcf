using System.IO;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Financeiro;
using static Mivorio.Empresarial.Negocios.SqlNegocios;

namespace Mivorio.Empresarial.Negocios.Financeiro
{
    /// <summary>
    /// Finance tasks of the invoice and import screens: the bank slip's PDF kept with the receivable
    /// instalments it pays (TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.BL_PDF_BOLETO), and a supplier's
    /// product code linked to a material (TBL_MATERIAIS_FORNECEDOR).
    /// </summary>
    public class FinanceiroServico
    {
        private readonly IRepositorioBase _repositorio;
        private readonly BancoContextoBase _contexto;

        /// <summary>The context may be null; the service then opens its own per call.</summary>
        public FinanceiroServico(IRepositorioBase repositorio, BancoContextoBase contexto)
        {
            _repositorio = repositorio;
            _contexto = contexto;
        }

        /// <summary>
        /// Stores the slip's PDF in the instalments not yet paid that it covers: the entry's (CodDocumento),
        /// one instalment (Id_Parcela, the entry code holding the instalment id) or the listed instalments.
        /// </summary>
        public void SalvarPdfBoletoBancoDados(DadosBoleto dadosBoleto)
        {
            if (string.IsNullOrEmpty(dadosBoleto.CaminhoPdf) || !File.Exists(dadosBoleto.CaminhoPdf))
                return;

            string filtro;
            var ids = dadosBoleto.listaIdsParcelas?.ToList();
            if (ids != null && ids.Count > 0)
                filtro = $"CD_ID_PARCELA IN ({string.Join(", ", ids)})";
            else if (dadosBoleto.TipoCodigoBuscaParcela == TipoCodigoBuscaParcela.Id_Parcela)
                filtro = "CD_ID_PARCELA = @codigo";
            else
                filtro = "CD_LANCAMENTO = @codigo";

            Executar($"UPDATE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET BL_PDF_BOLETO = @pdf WHERE {filtro} AND DT_PAGAMENTO IS NULL",
                new DataParameter("pdf", File.ReadAllBytes(dadosBoleto.CaminhoPdf), LinqToDB.DataType.VarBinary), P("codigo", dadosBoleto.CodigoLancamento));
        }

        /// <summary>
        /// Links the supplier's product code to the material, with the nature of the import, as the material's
        /// next supplier item; nothing when the link already exists.
        /// </summary>
        public void InserirServicoVinculado(int codigoMaterial, int? codigoNatureza, int codigoFornecedor, string codigoMaterialFornecedor, int codigoUsuario)
        {
            var codigoFornecido = (codigoMaterialFornecedor ?? "").Length > 50 ? codigoMaterialFornecedor.Substring(0, 50) : codigoMaterialFornecedor ?? "";
            Executar("IF NOT EXISTS (SELECT 1 FROM TBL_MATERIAIS_FORNECEDOR WHERE CD_MATERIAL = @material AND CD_FORNECEDOR = @fornecedor AND CD_MATERIAL_FORNECEDOR = @fornecido) " +
                     "INSERT INTO TBL_MATERIAIS_FORNECEDOR (CD_MATERIAL, CD_CME, CD_FORNECEDOR, CD_ITEM, CD_MATERIAL_FORNECEDOR, CD_USUARIO, CD_USUARIOAT) " +
                     "SELECT @material, @natureza, @fornecedor, ISNULL(MAX(CD_ITEM), 0) + 1, @fornecido, @usuario, @usuario FROM TBL_MATERIAIS_FORNECEDOR WHERE CD_MATERIAL = @material",
                P("material", codigoMaterial), P("natureza", codigoNatureza), P("fornecedor", codigoFornecedor), P("fornecido", codigoFornecido), P("usuario", codigoUsuario));
        }

        private int Executar(string sql, params DataParameter[] parametros)
        {
            return _contexto != null ? _contexto.Executar(sql, parametros) : SqlNegocios.Executar(sql, parametros);
        }
    }
}
