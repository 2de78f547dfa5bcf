using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
{
    /// <summary>
    /// The companies (TBL_EMPRESAS). It stands in Repositorio.ConfiguracoesEmpresa, where some callers name it:
    /// a namespace Repositorio.Empresa would hide the Empresa table class from every file that imports Repositorio.
    /// </summary>
    public partial class EmpresaRepositorio
    {
        private sealed class Configuracao
        {
            public bool? Lotes { get; set; }
            public int? Metodo { get; set; }
        }

        public EmpresaRepositorio(IRepositorioBase repositorio)
        {
        }

        /// <summary>The company with its settings, or null.</summary>
        public Empresa ObterEmpresa(int codigoEmpresa)
        {
            using (var contexto = new BancoContexto())
            {
                var empresa = contexto.GetTable<Empresa>().FirstOrDefault(e => e.Codigo == codigoEmpresa);
                if (empresa == null)
                    return null;

                var configuracao = contexto.Query<Configuracao>(
                    "SELECT X_USA_CONTROLE_LOTES AS Lotes, NR_METODO_GERAR_OBS_LEI_TRANSPARENCIA AS Metodo FROM TBL_EMPRESAS WHERE CD_EMPRESA = @codigo",
                    new DataParameter("codigo", codigoEmpresa)).First();
                empresa.UsaControleLotes = configuracao.Lotes ?? false;
                empresa.MetodoGerarObservacaoLeiTransparencia = configuracao.Metodo ?? 0;
                return empresa;
            }
        }
    }
}
