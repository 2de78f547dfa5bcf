using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Negocios.Contabilidade
{
    /// <summary>
    /// The cumulative PIS/COFINS/CSLL retention on services: when the client's service invoices of the month (TBL_NOTAS_FATURAMENTO,
    /// same company, client and month, not cancelled) together pass the retention floor (the company's VL_MINIMO_RETENCAO_PCC,
    /// 215.05 by the law when unset), the invoice's service items (X_SERVICO) get the retained values at the items' rates
    /// (VL_PIS_RETIDO, VL_COFINS_RETIDO, VL_CSLL_RETIDO).
    /// </summary>
    public class RetencaoImpostosAcumulativosServico
    {
        private readonly IRepositorioBase _repositorio;
        private readonly int _codigoEmpresa;

        public RetencaoImpostosAcumulativosServico(IRepositorioBase repositorio, int codigoEmpresa)
        {
            _repositorio = repositorio;
            _codigoEmpresa = codigoEmpresa;
        }

        public void ReterImpostosCumulativosSobreServicos(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
            {
                var totalMes = contexto.Query<decimal?>(
                    "SELECT SUM(N.VL_SERVICOS) FROM TBL_NOTAS_FATURAMENTO N INNER JOIN TBL_NOTAS_FATURAMENTO A ON A.CD_LANCAMENTO = @codigo " +
                    "WHERE N.CD_EMPRESA = @empresa AND N.CD_CLIENTE = A.CD_CLIENTE AND YEAR(N.DT_EMISSAO) = YEAR(A.DT_EMISSAO) AND MONTH(N.DT_EMISSAO) = MONTH(A.DT_EMISSAO) AND ISNULL(N.X_CANCELADA, 0) = 0",
                    new DataParameter("codigo", codigoLancamento), new DataParameter("empresa", _codigoEmpresa)).FirstOrDefault() ?? 0m;
                var minimo = contexto.Query<decimal?>("SELECT VL_MINIMO_RETENCAO_PCC FROM TBL_EMPRESAS WHERE CD_EMPRESA = @empresa",
                    new DataParameter("empresa", _codigoEmpresa)).FirstOrDefault() ?? 215.05m;
                if (totalMes <= minimo)
                    return;

                contexto.Execute(
                    "UPDATE I SET VL_PIS_RETIDO = ROUND(I.VL_TOTAL * ISNULL(I.AL_PIS, 0) / 100, 2), VL_COFINS_RETIDO = ROUND(I.VL_TOTAL * ISNULL(I.AL_COFINS, 0) / 100, 2), " +
                    "VL_CSLL_RETIDO = ROUND(I.VL_TOTAL * ISNULL(I.AL_CSLL, 0) / 100, 2) FROM TBL_NOTAS_FATURAMENTO_ITENS I INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = I.CD_MATERIAL " +
                    "WHERE I.CD_LANCAMENTO = @codigo AND M.X_SERVICO = 1", new DataParameter("codigo", codigoLancamento));
            }
        }
    }
}
