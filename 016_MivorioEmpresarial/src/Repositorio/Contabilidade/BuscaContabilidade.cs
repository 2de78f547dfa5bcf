/*
 * Looks up one accounting history by code through a context the caller supplies and this class
 * never disposes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Contabilidade;

namespace Mivorio.Empresarial.Repositorio.Contabilidade
{
    public class BuscaContabilidade
    {
        private readonly BancoContextoBase _contexto;

        public BuscaContabilidade(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The accounting history (TBL_CONTABIL_HISTORICO), or null.</summary>
        public HistoricoContabil BuscaHistoricoContabil(int codigoHistorico)
        {
            // The code filter runs in the query itself, so only the matching row is read, and a
            // missing code gives null.
            return _contexto.GetTable<HistoricoContabil>().FirstOrDefault(h => h.Codigo == codigoHistorico);
        }
    }
}
