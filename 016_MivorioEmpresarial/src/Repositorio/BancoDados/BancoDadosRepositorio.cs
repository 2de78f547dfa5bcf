using System.Globalization;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Configuracoes;

namespace Mivorio.Empresarial.Repositorio.BancoDados
{
    /// <summary>Facts about the SQL Server database itself.</summary>
    public class BancoDadosRepositorio
    {
        private readonly IRepositorioBase _repositorio;

        public BancoDadosRepositorio(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        /// <summary>The size of the database's files (8 KB pages) in GB with two decimals, and @@VERSION.</summary>
        public DadosTamanhoBanco ObterTamanhoBanco()
        {
            var paginas = _repositorio.BuscarPorQuery<long>("SELECT SUM(CAST(size AS BIGINT)) FROM sys.database_files");
            var gb = paginas * 8m / 1024m / 1024m;
            return new DadosTamanhoBanco
            {
                TamanhoBanco = gb.ToString("0.00", CultureInfo.InvariantCulture) + " GB",
                Versao = _repositorio.BuscarPorQuery<string>("SELECT @@VERSION") ?? string.Empty
            };
        }
    }
}
