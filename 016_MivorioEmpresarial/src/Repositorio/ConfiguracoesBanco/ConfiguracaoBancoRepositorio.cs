using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Repositorio.ConfiguracoesBanco
{
    /// <summary>The SQL Server session and server settings the login loads into the program's globals.</summary>
    public class ConfiguracaoBancoRepositorio
    {
        private readonly IRepositorioBase _repositorio;

        public ConfiguracaoBancoRepositorio(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        /// <summary>Whether the server has full-text search installed (the "any text" searches need it).</summary>
        public bool BuscarConfiguracaoTextoExtensoBancoDados()
        {
            return _repositorio.BuscarPorQuery<int?>("SELECT CAST(FULLTEXTSERVICEPROPERTY('IsFullTextInstalled') AS INT)") == 1;
        }

        /// <summary>
        /// The seconds the application server takes to apply a posting (TBL_CONFIGURACOES_SERVER_APP.NR_SEGUNDOS_SERVIDOR_APLICACAO);
        /// the screens wait that long for stock and cost updates; 0 when not set.
        /// </summary>
        public int BuscarSegundosServidor()
        {
            return _repositorio.BuscarPorQuery<int?>("SELECT TOP 1 NR_SEGUNDOS_SERVIDOR_APLICACAO FROM DBO.TBL_CONFIGURACOES_SERVER_APP") ?? 0;
        }

        /// <summary>The date format (dmy, mdy...) of the session's language.</summary>
        public string BuscarBancoConfiguracaoFormatoData()
        {
            return _repositorio.BuscarPorQuery<string>("SELECT dateformat FROM SYS.SYSLANGUAGES WHERE name = @@language");
        }

        /// <summary>
        /// The first server session (sys.sysprocesses) that the caller's WHERE/ORDER BY text picks, e.g. the newest of this
        /// program on this machine; null when none. The look-up does not use the date format.
        /// </summary>
        public InformacoesInstanciaConexao BuscarInformacoesInstanciaConexaoBancoDados(string formatoData, string filtro)
        {
            return _repositorio.BuscarPorQuery<InformacoesInstanciaConexao>($"SELECT CAST(SPID AS INT) AS Spid FROM SYS.SYSPROCESSES {filtro}");
        }

        /// <summary>The client address (sys.dm_exec_connections.client_net_address) of the server session; null when it has none.</summary>
        public string BuscarEnderecoIp(int codigoSessao)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<string>("SELECT client_net_address FROM sys.dm_exec_connections WHERE session_id = @sessao",
                    new DataParameter("sessao", codigoSessao)).FirstOrDefault();
        }
    }

    /// <summary>A server session's id, as the login keeps it to mark its session.</summary>
    public class InformacoesInstanciaConexao
    {
        public int Spid { get; set; }
    }
}
