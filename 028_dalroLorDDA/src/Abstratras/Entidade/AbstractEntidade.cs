/*
 * Base class for a party that holds a name and CPF/CNPJ number, plus a second name and number for
 * a linked company entity. Each number setter stores the value after passing it through
 * clsUtils.formataCpfCnpj and recomputes TipoInscricao.
 */
using dalroLor_DDA.Utilidades;

namespace dalroLor_DDA.Abstratras.Entidade
{
    public abstract class AbstractEntidade
    {
        private readonly clsUtils util = new clsUtils();
        private int _TipoInscricao;

        private string _NrCpfCnpj = "";

        public string NrCpfCnpj
        {
            get => _NrCpfCnpj;
            set
            {
                _NrCpfCnpj = util.formataCpfCnpj(value);
                // TipoInscricao is computed from the raw value, not the formatted one.
                // NrCpfCnpjEntidadeEmpresa also writes this field, so whichever of the two numbers
                // was set last decides it.
                TipoInscricao = util.setTipoInscricao(value);
            }
        }

        private string _NrCpfCnpjEntidadeEmpresa = "";

        public string NrCpfCnpjEntidadeEmpresa
        {
            get => _NrCpfCnpjEntidadeEmpresa;
            set
            {
                _NrCpfCnpjEntidadeEmpresa = util.formataCpfCnpj(value);
                TipoInscricao = util.setTipoInscricao(value);
            }
        }

        private string _Nome = "";

        public string Nome
        {
            get => _Nome;
            set => _Nome = value;
        }

        private string _NomeEntidadeEmpresa = "";

        public string NomeEntidadeEmpresa
        {
            get => _NomeEntidadeEmpresa;
            set => _NomeEntidadeEmpresa = value;
        }

        public int TipoInscricao
        {
            get => _TipoInscricao;
            set => _TipoInscricao = value;
        }
    }
}
