/*
 * Groups a supplier's identity record (clsEntidade) and address record (clsEndereco) with a CNAB
 * string. The default constructor fills both parts with empty objects, so callers can write to
 * them right away.
 */
using System;

namespace dalroLor_DDA.Entidade
{
    public class clsFornecedor
    {
        private clsEntidade _DadosPessoais;
        private clsEndereco _DadosResidenciais;
        private string _CNAB = "";

        public clsEntidade DadosPessoais { get => _DadosPessoais; set => _DadosPessoais = value; }
        public clsEndereco DadosResidenciais { get => _DadosResidenciais; set => _DadosResidenciais = value; }
        public string CNAB { get => _CNAB; set => _CNAB = value; }

        public clsFornecedor()
        {
            this.DadosPessoais = new clsEntidade();
            this.DadosResidenciais = new clsEndereco();
        }

        /// <summary>
        /// The empty objects built first are replaced at once. The supplier therefore holds the
        /// caller's ent and end themselves, and later changes to them show up here.
        /// </summary>
        public clsFornecedor(clsEntidade ent, clsEndereco end)
        {
            this.DadosPessoais = new clsEntidade();
            this.DadosResidenciais = new clsEndereco();
            DadosPessoais = ent;
            DadosResidenciais = end;
        }

        /// <summary>
        /// Shares the source's two parts rather than copying them; CNAB keeps its empty default.
        /// </summary>
        public clsFornecedor(clsFornecedor fornecedor)
        {
            this.DadosPessoais = fornecedor.DadosPessoais;
            this.DadosResidenciais = fornecedor.DadosResidenciais;
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
        }

        ~clsFornecedor()
        {
            this.Dispose(false);
        }
    }
}
