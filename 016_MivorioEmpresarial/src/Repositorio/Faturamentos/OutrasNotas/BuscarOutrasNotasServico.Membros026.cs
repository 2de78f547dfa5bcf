using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Faturamento.Nota_Fiscal;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
{
    /// <summary>The import declaration sums of a note (its items' declarations, TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO).</summary>
    public class DeclaracaoImportacaoItensTotais
    {
        public decimal ValorAdicionalFreteRenovacaoMarinha { get; set; }
    }

    public partial class BuscarOutrasNotasServico
    {
        internal const string SqlItemArmamento =
            "SELECT CONVERT(VARCHAR, M.NR_ORDEM_GUIA_TRAFEGO) AS NumeroOrdem, I.DS_INFO_ADICIONAL_NFE AS Complemento, ISNULL(I.NR_QUANTIDADE, 0) AS Quantidade, " +
            "ISNULL(I.NR_VOLUME, 0) AS Volume, M.DS_MARCA AS Marca, I.DS_UNIDADE AS Unidade, " +
            "STUFF((SELECT ', ' + S.DS_NR_SERIE FROM {0}_NUMEROS_SERIE S WHERE S.{1} = I.{1} AND S.CD_ITEM = I.CD_ITEM FOR XML PATH('')), 1, 2, '') AS NumeroSerie, " +
            "CONVERT(VARCHAR, I.CD_LOTE) AS NumeroSerieMunicao FROM {0} I INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = I.CD_MATERIAL WHERE I.CD_MATERIAL = @material AND I.{1} = @lancamento";

        /// <summary>The note's item of the material as the army's traffic guide takes it (the material's guide order number, brand, serials); null when none.</summary>
        public NotaFiscalItemArmamento BuscarOutrasNotasItemMaterial(int codigoMaterial, int codigoNota)
        {
            return _contexto.Query<NotaFiscalItemArmamento>(string.Format(SqlItemArmamento, "TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA"),
                new DataParameter("material", codigoMaterial), new DataParameter("lancamento", codigoNota)).FirstOrDefault();
        }

        /// <summary>An export row (TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO) per item of the note, with the exported invoice's key and the item's quantity.</summary>
        public void InserirItensExportacaoOutrasNotas(int codigoNota, string chaveNfe)
        {
            _contexto.Execute(
                "INSERT INTO TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO (CD_NOTA, CD_ITEM_NF, CD_ITEM, NR_CHNFE, NR_QUANTIDADE_EXPORTACAO, DT_CADASTRO, DT_ATUALIZACAO) " +
                "SELECT I.CD_NOTA, I.CD_ITEM, ISNULL((SELECT MAX(E.CD_ITEM) FROM TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO E WHERE E.CD_NOTA = I.CD_NOTA AND E.CD_ITEM_NF = I.CD_ITEM), 0) + 1, " +
                "@chave, I.NR_QUANTIDADE, GETDATE(), GETDATE() FROM TBL_NOTAS_EMITIDAS_ITENS I WHERE I.CD_NOTA = @nota",
                new DataParameter("chave", chaveNfe), new DataParameter("nota", codigoNota));
        }

        /// <summary>The relieved ICMS of the note's items whose nature does not deduct it (TBL_CME.X_DEDUZIR_ICMS_DESONERADO off): the part that stays in the total.</summary>
        public decimal BuscarValorDeSomaICMSDesoneradoNoTotalDaNota(int codigoNota)
        {
            return _contexto.Query<decimal?>(
                "SELECT SUM(I.VL_ICMS_DESONERADO) FROM TBL_NOTAS_EMITIDAS_ITENS I LEFT JOIN TBL_CME C ON C.CD_CME = I.CD_CME WHERE I.CD_NOTA = @nota AND ISNULL(C.X_DEDUZIR_ICMS_DESONERADO, 0) = 0",
                new DataParameter("nota", codigoNota)).FirstOrDefault() ?? 0m;
        }

        /// <summary>The sums of the note's items' import declarations (the AFRMM, VL_AFRMM); null when the note has none.</summary>
        public DeclaracaoImportacaoItensTotais BuscarDeclaracaoImportacaoItens(int codigoNota)
        {
            return _contexto.Query<DeclaracaoImportacaoItensTotais>(
                "SELECT SUM(ISNULL(VL_AFRMM, 0)) AS ValorAdicionalFreteRenovacaoMarinha FROM TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO WHERE CD_NOTA = @nota HAVING COUNT(*) > 0",
                new DataParameter("nota", codigoNota)).FirstOrDefault();
        }
    }
}
