using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Agco
{
    /// <summary>
    /// The AGCO integration of the branch: whether the branch integrates (TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS.X_INTEGRAR_AGCO)
    /// and the company's accounts linked to an AGCO account (TBL_CONTABIL_PLANO_CONTAS.NR_CONTA_VINCULADA_AGCO).
    /// </summary>
    public class BuscarIntegracaoAgcoServico
    {
        private readonly BancoContextoBase _contexto;
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;
        private readonly int _codigoUsuario;

        public BuscarIntegracaoAgcoServico(BancoContextoBase contexto, int codigoEmpresa, int codigoFilial, int codigoUsuario)
        {
            _contexto = contexto;
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
            _codigoUsuario = codigoUsuario;
        }

        public bool RealizarIntegracaoAgco()
        {
            return _contexto.Query<int?>("SELECT X_INTEGRAR_AGCO FROM TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS WHERE CD_FILIAL = @filial",
                new DataParameter("filial", _codigoFilial)).FirstOrDefault() == 1;
        }

        /// <summary>The codes of the company's accounts linked to an AGCO account.</summary>
        public List<int> ObterContasAgcoVinculada()
        {
            return _contexto.Query<int>("SELECT CD_CONTA FROM TBL_CONTABIL_PLANO_CONTAS WHERE CD_EMPRESA = @empresa AND NR_CONTA_VINCULADA_AGCO IS NOT NULL",
                new DataParameter("empresa", _codigoEmpresa)).ToList();
        }
    }
}
