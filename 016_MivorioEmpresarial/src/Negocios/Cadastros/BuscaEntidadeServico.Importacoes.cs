using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Utilitarios;

namespace Mivorio.Empresarial.Negocios.Cadastros
{
    /// <summary>Registrations as the import and bank-file screens of 026 look them up.</summary>
    public partial class BuscaEntidadeServico
    {
        /// <summary>The registration whose name is the given one, compared without accents, case and outer spaces; null when none.</summary>
        public Entidade BuscarEntidadePorNome(string nome)
        {
            if (string.IsNullOrWhiteSpace(nome))
                return null;
            var procurado = UtilitarioTexto.RemoverAcentos(nome).Trim().ToUpperInvariant();
            var primeira = procurado.Substring(0, 1);
            return _contexto.GetTable<Entidade>().Where(x => x.Nome.ToUpper().StartsWith(primeira)).OrderBy(x => x.Codigo).ToList()
                            .FirstOrDefault(x => UtilitarioTexto.RemoverAcentos(x.Nome ?? "").Trim().ToUpperInvariant() == procurado);
        }

        /// <summary>The registration of the branch that owns the bank account of the given agreement (TBL_FINANCEIRO_CONTA_CORRENTE.NR_CONVENIO).</summary>
        public Entidade BuscarEntidadeFilialContaCorrente(string numeroConvenio)
        {
            if (string.IsNullOrWhiteSpace(numeroConvenio))
                return null;
            var codigoFilial = _contexto.Consultar<int?>("SELECT CD_FILIAL FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE NR_CONVENIO = @convenio ORDER BY CD_CONTA_CORRENTE",
                new DataParameter("convenio", numeroConvenio.Trim())).FirstOrDefault();
            if (codigoFilial == null)
                return null;
            return (from f in _contexto.GetTable<Filial>()
                    join e in _contexto.GetTable<Entidade>() on f.CodigoEntidade equals e.Codigo
                    where f.Codigo == codigoFilial.Value
                    select e).FirstOrDefault();
        }
    }
}
