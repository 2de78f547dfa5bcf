using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa;

namespace Mivorio.Empresarial.Negocios.Cadastros
{
    /// <summary>
    /// The current company and branch as the screens read them: the company with its settings (through the
    /// company repository), the branch (TBL_EMPRESAS_FILIAIS) and the state of the branch's registration (the
    /// city of its TBL_ENTIDADES row, which carries the UF).
    /// </summary>
    public class BuscaFilialServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscaFilialServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The company with its settings, or null.</summary>
        public Empresa ObterEmpresa(int codigoEmpresa)
        {
            return new EmpresaRepositorio(null).ObterEmpresa(codigoEmpresa);
        }

        /// <summary>The company with its settings, or null.</summary>
        public Empresa BuscarEmpresa(int codigoEmpresa)
        {
            return ObterEmpresa(codigoEmpresa);
        }

        /// <summary>The company's branch, or null.</summary>
        public Filial BuscarFilial(int codigoFilial, int codigoEmpresa)
        {
            return _contexto.GetTable<Filial>().FirstOrDefault(f => f.Codigo == codigoFilial && f.CodigoEmpresa == codigoEmpresa);
        }

        /// <summary>The city (with its UF) of the branch's registration, or null.</summary>
        public Cidade BuscarEstadoEntidadeFilial(int codigoFilial, int codigoEmpresa)
        {
            return (from f in _contexto.GetTable<Filial>()
                    join e in _contexto.GetTable<Entidade>() on f.CodigoEntidade equals e.Codigo
                    join c in _contexto.GetTable<Cidade>() on e.CodigoCidade equals c.Codigo
                    where f.Codigo == codigoFilial && f.CodigoEmpresa == codigoEmpresa
                    select c).FirstOrDefault();
        }
    }
}
