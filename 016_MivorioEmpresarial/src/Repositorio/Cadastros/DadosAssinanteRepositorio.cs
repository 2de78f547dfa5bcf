using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Repositorio.Cadastros
{
    /// <summary>A customer's subscriber data (TBL_ENTIDADE_DADOS_ASSINANTE), one record per entity, as frmDadosAssinante keeps it.</summary>
    public class DadosAssinanteRepositorio
    {
        private readonly BancoContextoBase _contexto;

        public DadosAssinanteRepositorio(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The entity's subscriber data, or null when it has none.</summary>
        public EntidadeDadosAssinante ObterDadosAssinante(int codigoEntidade)
        {
            return _contexto.GetTable<EntidadeDadosAssinante>().FirstOrDefault(d => d.CodigoEntidade == codigoEntidade);
        }

        public void InserirDadosAssinante(EntidadeDadosAssinante dados)
        {
            _contexto.Inserir(dados);
        }

        public void AtualizarDadosAssinante(EntidadeDadosAssinante dados)
        {
            _contexto.Atualizar(dados);
        }

        /// <summary>Removes the entity's subscriber data; nothing when none is given.</summary>
        public void ExcluirDadosAssinante(EntidadeDadosAssinante dados)
        {
            if (dados != null)
                _contexto.Deletar(dados);
        }
    }
}
