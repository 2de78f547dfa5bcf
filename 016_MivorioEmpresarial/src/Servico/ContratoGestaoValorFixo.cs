using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// The fixed-value services of the management contracts (TBL_CONTRATOS_GESTAO_VALORES_FIXOS).
    /// </summary>
    public class ContratoGestaoValorFixo
    {
        /// <summary>How many fixed values the contract has.</summary>
        public int Count(int cdContrato)
        {
            using (var contexto = new BancoContexto())
                return contexto.Execute<int>("SELECT COUNT(*) FROM TBL_CONTRATOS_GESTAO_VALORES_FIXOS WHERE CD_CONTRATO = @contrato", new DataParameter("contrato", cdContrato));
        }
    }
}
