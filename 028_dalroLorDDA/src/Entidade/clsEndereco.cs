/*
 * Holds an address and e-mail as strings plus an integer house number, each starting empty or
 * zero. Values come from optional constructor arguments or from a copy of another address, and the
 * CEP setter is the only one that changes what it receives.
 */
using System;

namespace dalroLor_DDA.Entidade
{
    public class clsEndereco
    {
        private string _Logradouro = "";
        private int _Numero = 0;
        private string _Complemento = "";
        private string _Bairro = "";
        private string _Cidade = "";
        private string _CEP = "";
        private string _UF = "";
        private string _Email = "";

        public clsEndereco()
        {

        }
        /// <summary>
        /// A call with no arguments binds to the parameterless constructor, not to this one.
        /// </summary>
        public clsEndereco(string logradouro = "", int numero = 0, string complemento = "",
            string bairro = "", string cidade = "", string cep = "", string uf = "", string email = "")
        {
            this.Logradouro = logradouro;
            this.Numero = numero;
            this.Complemento = complemento;
            this.Bairro = bairro;
            this.Cidade = cidade;
            this.CEP = cep;
            this.UF = uf;
            this.Email = email;
        }

        /// <summary>
        /// The parameter defaults to null, but every field is read from it, so callers pass an
        /// existing address.
        /// </summary>
        public clsEndereco(clsEndereco endereco = null)
        {
            this.Logradouro = endereco.Logradouro;
            this.Numero = endereco.Numero;
            this.Complemento = endereco.Complemento;
            this.Bairro = endereco.Bairro;
            this.Cidade = endereco.Cidade;
            this.CEP = endereco.CEP;
            this.UF = endereco.UF;
            this.Email = endereco.Email;
        }

        public string Logradouro
        { get { return _Logradouro; } set { _Logradouro = value; } }
        public int Numero
        { get { return _Numero; } set { _Numero = value; } }
        public string Complemento
        { get { return _Complemento; } set { _Complemento = value; } }
        public string Bairro
        { get { return _Bairro; } set { _Bairro = value; } }
        public string Cidade
        { get { return _Cidade; } set { _Cidade = value; } }
        /// <summary>
        /// Hyphens are removed on assignment, so "12345-678" is stored as "12345678". The
        /// constructors assign through this setter as well.
        /// </summary>
        public string CEP
        { get { return _CEP; } set { _CEP = value.Replace("-",""); } }
        public string UF
        { get { return _UF; } set { _UF = value; } }
        public string Email
        { get { return _Email; } set { _Email = value; } }

        /// <summary>
        /// Runs Dispose(true), then tells the garbage collector to skip the finalizer, which would
        /// otherwise call Dispose(false) later.
        /// </summary>
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// An empty hook for subclasses. disposing is true on the Dispose path and false on the
        /// finalizer path, so an override can tell the two apart.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
        }

        ~clsEndereco()
        {
            this.Dispose(false);
        }
    }
}
