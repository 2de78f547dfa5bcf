using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    public partial class FormaPagamento
    {
        /// <summary>The name the finance screens read X_VERIFICA_PARCELAS under.</summary>
        [NotColumn]
        public bool VerificarParcelas => VerificaParcelas;
    }
}
