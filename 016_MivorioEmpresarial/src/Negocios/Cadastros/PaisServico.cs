using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Cadastros
{
    /// <summary>Countries (TBL_ENDERECO_PAIS).</summary>
    public class PaisServico
    {
        private readonly BancoContextoBase _contexto;

        public PaisServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The country whose two- or three-letter code (DS_SIGLA_A2 / DS_SIGLA_A3) is the one given; null when none.</summary>
        public Pais BuscarPaisPorSigla(string sigla)
        {
            if (string.IsNullOrWhiteSpace(sigla))
                return null;
            return _contexto.Consultar<Pais>(
                "SELECT CD_PAIS AS Codigo, DS_PAIS AS DescricaoPais, CD_PAIS_BACEN AS CodigoBacen, DS_SIGLA_A2 AS SiglaA2, DS_SIGLA_A3 AS SiglaA3 " +
                "FROM TBL_ENDERECO_PAIS WHERE DS_SIGLA_A2 = @sigla OR DS_SIGLA_A3 = @sigla", new DataParameter("sigla", sigla.Trim().ToUpperInvariant())).FirstOrDefault();
        }
    }

    /// <summary>A country: its code, name, central-bank code and ISO codes.</summary>
    public class Pais
    {
        public int Codigo { get; set; }
        public string DescricaoPais { get; set; }
        public int CodigoBacen { get; set; }
        public string SiglaA2 { get; set; }
        public string SiglaA3 { get; set; }
    }
}
