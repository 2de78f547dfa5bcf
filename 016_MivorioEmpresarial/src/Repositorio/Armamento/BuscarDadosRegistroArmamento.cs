using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Repositorio.Armamento
{
    /// <summary>
    /// The customers' firearm registrations (TBL_REGISTRO_ARMAMENTO) of the company's branch: the searches the
    /// registration screen opens, its grid, the scanned copies it stores and the material's firearm control.
    /// </summary>
    public partial class BuscarDadosRegistroArmamento
    {
        private readonly int _codigoFilial;
        private readonly int _codigoEmpresa;

        public BuscarDadosRegistroArmamento(IRepositorioBase repositorio, int codigoFilial, int codigoEmpresa)
        {
            _codigoFilial = codigoFilial;
            _codigoEmpresa = codigoEmpresa;
        }

        /// <summary>
        /// The other notes of the branch (SEL_NOTAS_EMITIDAS) under the column names of the note search; the search
        /// appends its own conditions after the WHERE.
        /// </summary>
        public string ObterSqlConsultaOutrasNotas()
        {
            return "SELECT * FROM (SELECT CD_NOTA, NR_DOCUMENTO, CD_EMPRESA, CD_FILIAL, CD_SERIE_NF, CD_STATUS, DT_EMISSAO, DS_ENTIDADE, " +
                   "DS_FANTASIA_ENTIDADE AS DS_FANTASIA, NR_CPFCNPJ_ENTIDADE AS NR_CPFCNPJ, DS_CIDADE_ENTIDADE AS DS_CIDADE, DS_UF_ENTIDADE AS DS_UF, VL_TOTAL " +
                   $"FROM DBO.SEL_NOTAS_EMITIDAS) AS NOTAS WHERE CD_EMPRESA = {_codigoEmpresa} AND CD_FILIAL = {_codigoFilial}";
        }

        /// <summary>The customer's registrations, under the ARMAMENTO alias the search's conditions name.</summary>
        public string ObterSqlRegistroArmamento(string codigoCliente)
        {
            return "SELECT ARMAMENTO.CD_CODIGO, MATERIAL.DS_MATERIAL, ARMAMENTO.NR_SERIE, ARMAMENTO.DT_VALIDADE_REGISTRO, ARMAMENTO.DT_BAIXA_ARMAMENTO, ARMAMENTO.CD_NOTA " +
                   "FROM TBL_REGISTRO_ARMAMENTO AS ARMAMENTO JOIN TBL_MATERIAIS AS MATERIAL ON MATERIAL.CD_MATERIAL = ARMAMENTO.CD_MATERIAL " +
                   $"WHERE ARMAMENTO.CD_CLIENTE = {int.Parse(codigoCliente)}";
        }

        /// <summary>The customer's registrations as the screen's grid shows them (material name as DS_PRODUTO).</summary>
        public string ObterSqlGrid(string codigoCliente)
        {
            return "SELECT ARMAMENTO.CD_CODIGO, MATERIAL.DS_MATERIAL AS DS_PRODUTO, ARMAMENTO.DS_REGISTRO, ARMAMENTO.DT_VALIDADE_REGISTRO, ARMAMENTO.DT_BAIXA_ARMAMENTO, ARMAMENTO.CD_NOTA " +
                   "FROM TBL_REGISTRO_ARMAMENTO AS ARMAMENTO JOIN TBL_MATERIAIS AS MATERIAL ON MATERIAL.CD_MATERIAL = ARMAMENTO.CD_MATERIAL " +
                   $"WHERE ARMAMENTO.CD_CLIENTE = {int.Parse(codigoCliente)} ORDER BY ARMAMENTO.CD_CODIGO";
        }

        /// <summary>The material's firearm control (TBL_MATERIAIS.CD_CONTROLE_ARMAMENTO; 0 when it has none).</summary>
        public int BuscarControleArmamento(string codigoMaterial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int?>("SELECT CD_CONTROLE_ARMAMENTO FROM TBL_MATERIAIS WHERE CD_MATERIAL = @material",
                    new DataParameter("material", int.Parse(codigoMaterial))).FirstOrDefault() ?? 0;
        }

        /// <summary>Stores the files picked on the screen, each one whose path is filled, in its copy column of the registration.</summary>
        public void GravarImagens(string caminhoRegistro, string caminhoIdentificacao, string caminhoIdentificacaoSecundario, int codigoRegistro)
        {
            GravarArquivo(caminhoRegistro, codigoRegistro, "IM_COPIA_REGISTRO");
            GravarArquivo(caminhoIdentificacao, codigoRegistro, "IM_COPIA_DOCUMENTO_IDENTIFICACAO");
            GravarArquivo(caminhoIdentificacaoSecundario, codigoRegistro, "IM_COPIA_DOCUMENTO_IDENTIFICACAO_SECUNDARIO");
        }

        /// <summary>Stores the image (as PNG) in the named copy column of the registration.</summary>
        public void GravarImagens(Image imagem, int codigoRegistro, string coluna)
        {
            using (var bitmap = new Bitmap(imagem))
            using (var memoria = new MemoryStream())
            {
                bitmap.Save(memoria, ImageFormat.Png);
                GravarBytes(memoria.ToArray(), codigoRegistro, coluna);
            }
        }

        private static void GravarArquivo(string caminho, int codigoRegistro, string coluna)
        {
            if (!string.IsNullOrEmpty(caminho))
                GravarBytes(File.ReadAllBytes(caminho), codigoRegistro, coluna);
        }

        private static void GravarBytes(byte[] imagem, int codigoRegistro, string coluna)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute($"UPDATE TBL_REGISTRO_ARMAMENTO SET {coluna} = @imagem WHERE CD_CODIGO = @codigo",
                    new DataParameter("imagem", imagem, DataType.VarBinary), new DataParameter("codigo", codigoRegistro));
        }
    }
}
