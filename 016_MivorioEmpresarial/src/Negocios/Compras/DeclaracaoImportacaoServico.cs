using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Compras
{
    /// <summary>Import declarations already imported (TBL_DECLARACAO_IMPORTACAO).</summary>
    public class DeclaracaoImportacaoServico
    {
        private readonly BancoContextoBase _contexto;

        public DeclaracaoImportacaoServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The id of the declaration with the number; null when it was not imported.</summary>
        public int? BuscarDeclaracaoImportacaoPorNumeroDi(string numeroDi)
        {
            return _contexto.Consultar<int?>("SELECT ID FROM TBL_DECLARACAO_IMPORTACAO WHERE NR_DI = @numero", new DataParameter("numero", numeroDi ?? "")).FirstOrDefault();
        }
    }
}
