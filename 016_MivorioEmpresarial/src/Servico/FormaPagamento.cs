using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>The payment terms' branch links (TBL_FORMA_PAGAMENTO_FILIAIS), as the payment term screen shows them.</summary>
    public class FormaPagamento
    {
        /// <summary>The codes of the branches the payment term is tied to, separated by ";" (as the screen's branch box holds them); empty when none.</summary>
        public string BuscarFiliaisFormaPagamento(int codigoFormaPagamento)
        {
            using (var contexto = new BancoContexto())
                return string.Join(";", contexto.Consultar<int>(
                    "SELECT CD_FILIAL FROM TBL_FORMA_PAGAMENTO_FILIAIS WHERE CD_FORMA_PAGAMENTO = @forma ORDER BY CD_FILIAL",
                    new DataParameter("forma", codigoFormaPagamento)).Select(x => x.ToString()));
        }
    }
}
