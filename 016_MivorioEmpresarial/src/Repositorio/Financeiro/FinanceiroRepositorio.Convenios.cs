using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Financeiro;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>The bank-slip agreements the slip, remittance and settlement screens read.</summary>
    public partial class FinanceiroRepositorio
    {
        /// <summary>The agreement (TBL_FINANCEIRO_BOLETOS_CONVENIOS) with the code the screen holds; null when the text is no code or there is none.</summary>
        public Convenio ObterConvenio(string codigoConvenio)
        {
            if (!int.TryParse((codigoConvenio ?? "").Trim(), out var codigo))
                return null;
            using (var contexto = new BancoContexto())
                return contexto.GetTable<Convenio>().FirstOrDefault(c => c.Codigo == codigo);
        }
    }
}
