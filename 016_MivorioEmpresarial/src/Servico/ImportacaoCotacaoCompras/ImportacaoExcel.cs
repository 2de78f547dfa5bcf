using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Servico.ImportacaoCotacaoCompras
{
    /// <summary>An item the spreadsheet brings to the quotation: its material, description, unit, quantity and unit price.</summary>
    public class CompraCotacaoItemImportado
    {
        public int CodigoMaterial { get; set; }
        public string DescricaoMaterial { get; set; }
        public string Unidade { get; set; }
        public decimal Quantidade { get; set; }
        public decimal ValorUnitario { get; set; }
    }

    /// <summary>
    /// The items of a purchase quotation (TBL_COMPRAS_COTACAO_ITENS) from a spreadsheet's first sheet, read through the ACE OLE DB provider: one
    /// row per item, the product code in the first column, the quantity in the second and the unit price (optional) in the third, with a
    /// header row. Codes the products (TBL_MATERIAIS) lack are listed and left out.
    /// </summary>
    public class ImportacaoExcel
    {
        private readonly int _codigoCotacao;
        private readonly int _codigoUsuario;

        public List<string> ProdutosNaoCadastrados { get; } = new List<string>();
        public List<CompraCotacaoItemImportado> CompraCotacaoItens { get; } = new List<CompraCotacaoItemImportado>();

        public ImportacaoExcel(string caminhoArquivo, int codigoCotacao, int codigoUsuario)
        {
            _codigoCotacao = codigoCotacao;
            _codigoUsuario = codigoUsuario;

            var planilha = new DataTable();
            using (var conexao = new OleDbConnection($"Provider=Microsoft.ACE.OLEDB.12.0;Data Source={caminhoArquivo};Extended Properties=\"Excel 12.0 Xml;HDR=YES;IMEX=1\""))
            {
                conexao.Open();
                var folha = conexao.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, null).Rows[0]["TABLE_NAME"].ToString();
                using (var adaptador = new OleDbDataAdapter($"SELECT * FROM [{folha}]", conexao))
                    adaptador.Fill(planilha);
            }

            using (var contexto = new BancoContexto())
                foreach (DataRow linha in planilha.Rows)
                {
                    var codigo = Convert.ToString(linha[0]).Trim();
                    if (codigo == "")
                        continue;
                    var material = int.TryParse(codigo, out var numero)
                        ? contexto.Query<CompraCotacaoItemImportado>("SELECT CD_MATERIAL AS CodigoMaterial, DS_MATERIAL AS DescricaoMaterial, DS_UNIDADE AS Unidade FROM TBL_MATERIAIS WHERE CD_MATERIAL = @material",
                            new DataParameter("material", numero)).FirstOrDefault()
                        : null;
                    if (material == null)
                    {
                        ProdutosNaoCadastrados.Add(codigo);
                        continue;
                    }
                    material.Quantidade = planilha.Columns.Count > 1 && decimal.TryParse(Convert.ToString(linha[1]), out var quantidade) ? quantidade : 0m;
                    material.ValorUnitario = planilha.Columns.Count > 2 && decimal.TryParse(Convert.ToString(linha[2]), out var valor) ? valor : 0m;
                    CompraCotacaoItens.Add(material);
                }
        }

        /// <summary>Adds the found items to the quotation after its last item and totals it (SP_TOTAL_COMPRAS_COTACAO).</summary>
        public void Inserir()
        {
            using (var contexto = new BancoContexto())
            {
                var item = contexto.Query<int?>("SELECT MAX(CD_ITEM) FROM TBL_COMPRAS_COTACAO_ITENS WHERE CD_COTACAO = @cotacao", new DataParameter("cotacao", _codigoCotacao)).FirstOrDefault() ?? 0;
                foreach (var i in CompraCotacaoItens)
                    contexto.Execute("INSERT INTO TBL_COMPRAS_COTACAO_ITENS (CD_COTACAO, CD_ITEM, CD_USUARIO, CD_USUARIOAT, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL) " +
                        "VALUES (@cotacao, @item, @usuario, @usuario, @material, @descricao, @unidade, GETDATE(), GETDATE(), @quantidade, @unitario, @total)",
                        new DataParameter("cotacao", _codigoCotacao), new DataParameter("item", ++item), new DataParameter("usuario", _codigoUsuario), new DataParameter("material", i.CodigoMaterial),
                        new DataParameter("descricao", i.DescricaoMaterial), new DataParameter("unidade", i.Unidade), new DataParameter("quantidade", i.Quantidade),
                        new DataParameter("unitario", i.ValorUnitario), new DataParameter("total", Math.Round(i.Quantidade * i.ValorUnitario, 2)));
                contexto.Execute("EXEC SP_TOTAL_COMPRAS_COTACAO @cotacao", new DataParameter("cotacao", _codigoCotacao));
            }
        }
    }
}
