/*
 * Assembles a file header from five parts: control, service, company, account and file
 * information. The parameterless constructor builds each part empty, so no property starts out
 * null, while the second constructor keeps the objects it is handed. The properties expose those
 * objects directly, so callers change the header by editing the parts in place or by swapping them
 * through the setters.
 */
namespace dalroLor_DDA.Layout.HeaderArquivo
{
    public class clsHeaderDoArquivo
    {
        /// <summary>
        /// Full namespace paths are written out because this file declares no using directives.
        /// </summary>
        private dalroLor_DDA.Layout.ControleServico.clsControle _Controle;
        private dalroLor_DDA.Layout.ControleServico.clsServico _Servico;
        private dalroLor_DDA.Entidade.clsEmpresa _Empresa;
        private dalroLor_DDA.ContaBancaria.clsConta _Conta;
        private clsInformacaoDoArquivo _InfoArquivo;

        public dalroLor_DDA.Layout.ControleServico.clsControle Controle { get { return _Controle; } set { _Controle = value; } }
        public dalroLor_DDA.Layout.ControleServico.clsServico Servico { get { return _Servico; } set { _Servico = value; } }
        public dalroLor_DDA.Entidade.clsEmpresa Empresa { get { return _Empresa; } set { _Empresa = value; } }
        public dalroLor_DDA.ContaBancaria.clsConta Conta { get { return _Conta; } set { _Conta = value; } }
        public clsInformacaoDoArquivo InfoArquivo { get { return _InfoArquivo; } set { _InfoArquivo = value; } }

        public clsHeaderDoArquivo()
        {
            this.Controle = new dalroLor_DDA.Layout.ControleServico.clsControle();
            this.Servico = new dalroLor_DDA.Layout.ControleServico.clsServico();
            this.Empresa = new dalroLor_DDA.Entidade.clsEmpresa();
            this.Conta = new dalroLor_DDA.ContaBancaria.clsConta();
            this.InfoArquivo = new clsInformacaoDoArquivo();
        }

        /// <summary>
        /// Each newly built part is replaced on the very next line, so the header holds the
        /// caller's references. A null argument leaves that part null, and later edits to an
        /// argument are seen through this header.
        /// </summary>
        public clsHeaderDoArquivo(dalroLor_DDA.Layout.ControleServico.clsControle controle, 
            dalroLor_DDA.Layout.ControleServico.clsServico servico, dalroLor_DDA.Entidade.clsEmpresa empresa, dalroLor_DDA.ContaBancaria.clsConta conta, clsInformacaoDoArquivo infoArquivo)
        {
            this.Controle = new dalroLor_DDA.Layout.ControleServico.clsControle();
            this.Controle = controle;

            this.Servico = new dalroLor_DDA.Layout.ControleServico.clsServico();
            this.Servico = servico;

            this.Empresa = new dalroLor_DDA.Entidade.clsEmpresa();
            this.Empresa = empresa;

            this.Conta = new dalroLor_DDA.ContaBancaria.clsConta();
            this.Conta = conta;

            this.InfoArquivo = new clsInformacaoDoArquivo();
            this.InfoArquivo = infoArquivo;
        }

    }
}
