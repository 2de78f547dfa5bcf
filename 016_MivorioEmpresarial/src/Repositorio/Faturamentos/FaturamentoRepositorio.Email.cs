using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Faturamento;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>The invoice data the e-mail screen fills its placeholders with.</summary>
    public partial class FaturamentoRepositorio
    {
        /// <summary>
        /// The invoice (TBL_NOTAS_FATURAMENTO) with its DANFE series (TBL_EMPRESAS_FILIAIS_SERIE_NOTAS by CD_SERIE_NF, as 026's
        /// note-information query joins it), its customer and its branch; null when there is none.
        /// </summary>
        public DadosNotasFaturamento ObterNotasFaturamento(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<DadosNotasFaturamento>(
                    "SELECT NOTA.CD_LANCAMENTO AS Codigo, NOTA.NR_DOCUMENTO AS NumeroDocumento, SERIE.NR_SERIE_DANFE AS NumeroSerieDanfe, NOTA.DT_EMISSAO AS Emissao, " +
                    "NOTA.VL_TOTAL AS Total, CLIENTE.DS_NOME AS Cliente, CLIENTE.NR_CPFCNPJ AS CPFCNPJCliente, FILIAL.DS_FILIAL AS Filial, " +
                    "ENTIDADE_FILIAL.NR_CPFCNPJ AS CPFCNPJFilial, ENTIDADE_FILIAL.DS_TELEFONE AS TelefoneFilial, NOTA.DS_OBS AS Observacao " +
                    "FROM TBL_NOTAS_FATURAMENTO NOTA " +
                    "LEFT JOIN TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SERIE ON NOTA.CD_SERIE_NF = SERIE.CD_SERIE " +
                    "LEFT JOIN TBL_ENTIDADES CLIENTE ON CLIENTE.CD_ENTIDADE = NOTA.CD_CLIENTE " +
                    "LEFT JOIN TBL_EMPRESAS_FILIAIS FILIAL ON FILIAL.CD_EMPRESA = NOTA.CD_EMPRESA AND FILIAL.CD_FILIAL = NOTA.CD_FILIAL " +
                    "LEFT JOIN TBL_ENTIDADES ENTIDADE_FILIAL ON ENTIDADE_FILIAL.CD_ENTIDADE = FILIAL.CD_ENTIDADE " +
                    "WHERE NOTA.CD_LANCAMENTO = @lancamento",
                    new DataParameter("lancamento", codigoLancamento)).FirstOrDefault();
        }
    }
}
