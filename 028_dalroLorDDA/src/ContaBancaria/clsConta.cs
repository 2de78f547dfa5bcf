/*
 * Extends clsBanco with agency and account data and splits raw "number-digit" text into its parts.
 * Assigning Nr_Agencia or Nr_Conta runs extrairNumero and extrairDigito on the text, which fill
 * NrAgencia and DVAgencia or NrConta and DVConta. Those split fields can still be set directly
 * afterwards, and then they no longer match the raw text. The regex helpers share the pattern
 * field, and each one rebuilds it before use. No constructor passes arguments to clsBanco, so
 * building a clsConta never triggers the bank lookup.
 */
using System;
using System.Text.RegularExpressions;
using dalroLor_DDA.Utilidades;
using dalroLor_DDA.Interfaces;

namespace dalroLor_DDA.ContaBancaria
{
    public class clsConta : dalroLor_DDA.ContaBancaria.clsBanco, dalroLor_DDA.Interfaces.IConta
    {
        #region Variáveis

        private clsUtils util = new clsUtils();

        /// <summary>
        /// Starts as "1". The parameterless constructor keeps it, and the long constructor assigns
        /// its tipoDeConta argument, whose default is also "1".
        /// </summary>
        private String _TipoDeConta = "1";
        public virtual string TipoDeConta
        {
            get { return _TipoDeConta; }
            set { _TipoDeConta = value; }
        }

        /// <summary>
        /// Shared by hasDigit, extrairNumero and extrairDigito. extrairDigito calls hasDigit, which
        /// replaces this field, so extrairDigito must build its own pattern after that call.
        /// </summary>
        private Regex pattern;
        private String _Nr_Agencia = "";
        private String _NrAgencia = "0";
        private String _DVAgencia = "";
        private String _Nr_Conta = "";
        private Int64 _NrConta;
        private String _DVConta = "";
        private String _DVAgConta = "";
        private int _Zeros;
        private int _CamaraCentralizadora = 18;

        public string Nr_Agencia
        {
            get { return _Nr_Agencia; }
            set
            {
                _Nr_Agencia = value;
                // Example: "0012-3" gives NrAgencia "12", because the number passes through Int64
                // and loses its leading zeros, and DVAgencia "3". "0012" gives "12" and an empty
                // digit.
                NrAgencia = extrairNumero(value).ToString();
                DVAgencia = extrairDigito(value);
            }
        }

        public string NrAgencia
        {
            get { return _NrAgencia; }
            set { _NrAgencia=value; }
        }

        public string DVAgencia
        {
            get { return _DVAgencia; }
            set { _DVAgencia = value; }
        }

        public string Nr_Conta
        {
            get { return _Nr_Conta; }
            set
            {
                _Nr_Conta = value;
                // Example: "1234-56" gives NrConta 1234 and an empty DVConta, because hasDigit
                // accepts only one digit after the hyphen.
                NrConta = extrairNumero(value);
                DVConta = extrairDigito(value);
            }
        }

        public Int64 NrConta
        {
            get { return _NrConta; }
            set { _NrConta = value; }
        }

        public string DVConta
        {
            get { return _DVConta; }
            set { _DVConta = value; }
        }

        private String _Operacao = "";
        public String Operacao
        {
            get { return _Operacao; }
            set { _Operacao = value; }
        }

        public String DVAgConta
        {
            get { return _DVAgConta; }
            set { _DVAgConta = value; }
        }

        public virtual int CamaraCentralizadora
        {
            get { return _CamaraCentralizadora; }
            set { _CamaraCentralizadora = value; }
        }

        private String _HistoricoCC = "";
        public String HistoricoCC
        {
            get { return _HistoricoCC; }
            set { _HistoricoCC = value; }
        }

        public int Zeros
        {
            get { return _Zeros; }
            set { _Zeros = value; }
        }

        private String _Cnab = "";
        public virtual String CNAB
        {
            get { return _Cnab; }
            set { _Cnab = value; }
        }

        public String Nr_Bacen
        {
            get { return _Nr_Bacen; }
            set { _Nr_Bacen = value; }
        }

        public String Modalidade_Pagamento
        {
            get { return _Modalidade_Pagamento; }
            set { _Modalidade_Pagamento = value; }
        }

        private String _Modalidade_Pagamento = "";
        private String _Nr_Bacen = "";

        private String parametroMovimento = "";

        public String ParametroMovimento
        {
            get { return parametroMovimento; }
            set { parametroMovimento = value; }
        }
        #endregion

        #region Construtores

        /// <summary>
        /// new clsConta() binds here rather than to the all-optional constructor, since C# prefers
        /// the overload that fills in no defaults, so every field keeps its initial value.
        /// </summary>
        public clsConta()
        {
        }

        /// <summary>
        /// Assignment order matters. Nr_Agencia and Nr_Conta derive their split fields first, and
        /// then the explicit nrAgencia, dvAgencia, nrConta and dvConta arguments overwrite them.
        /// With the defaults, NrAgencia becomes "0" and NrConta 0 whatever the raw text held.
        /// TipoDeConta is assigned from its argument.
        /// </summary>
        public clsConta(string nrBanco = "", string nomeBanco = "", string codigoISPB = "", string tipoDeConta = "1",
                        string nr_Agencia = "", string nrAgencia = "0", string dvAgencia = "", string nr_Conta = "",
                        int nrConta = 0, string dvConta = "", string dvAgConta = "", int camaraCentralizadora = 18,
                        string historicoCC = "", string cnab = "", int zeros = 0, string nr_Bacen = "", string modalidade_pagamento = "")
        {
            this.NrBanco = nrBanco;
            this.NomeBanco = nomeBanco;
            this.CodigoISPB = codigoISPB;
            this.TipoDeConta = tipoDeConta;
            this.Nr_Agencia = nr_Agencia;
            this.NrAgencia = nrAgencia;
            this.DVAgencia = dvAgencia;
            this.Nr_Conta = nr_Conta;
            this.NrConta = nrConta;
            this.DVConta = dvConta;
            this.DVAgConta = dvAgConta;
            this.CamaraCentralizadora = camaraCentralizadora;
            this.HistoricoCC = historicoCC;
            this.CNAB = cnab;
            this.Zeros = zeros;
            this.Nr_Bacen = nr_Bacen;
            this.Modalidade_Pagamento = modalidade_pagamento;
        }

        /// <summary>
        /// Copies every property plus Operacao and parametroMovimento. Nr_Agencia and Nr_Conta are
        /// set first and re-split, and then the copied split fields overwrite that result, so the
        /// copy matches the source even where the two had drifted apart. A null conta throws
        /// NullReferenceException.
        /// </summary>
        public clsConta(clsConta conta)
        {
            this.NrBanco = conta.NrBanco;
            this.NomeBanco = conta.NomeBanco;
            this.CodigoISPB = conta.CodigoISPB;
            this.TipoDeConta = conta.TipoDeConta;
            this.Nr_Agencia = conta.Nr_Agencia;
            this.NrAgencia = conta.NrAgencia;
            this.DVAgencia = conta.DVAgencia;
            this.Nr_Conta = conta.Nr_Conta;
            this.NrConta = conta.NrConta;
            this.DVConta = conta.DVConta;
            this.DVAgConta = conta.DVAgConta;
            this.CamaraCentralizadora = conta.CamaraCentralizadora;
            this.HistoricoCC = conta.HistoricoCC;
            this.CNAB = conta.CNAB;
            this.Zeros = conta.Zeros;
            this.Nr_Bacen = conta.Nr_Bacen;
            this.Modalidade_Pagamento = conta.Modalidade_Pagamento;
            this.Operacao = conta.Operacao;
            this.parametroMovimento = conta.parametroMovimento;
        }

        #endregion

        #region Destrutor

        ~clsConta()
        { 
        }

        #endregion

        #region Métodos

        /// <summary>
        /// Verifica a existência de dígito no campo representativo.
        /// </summary>
        /// <param name="value">Campo representativo.</param>
        /// <returns>Retorna o status</returns>
        public Boolean hasDigit(string value)
        {
            try
            {
                // Matches a hyphen followed by exactly one digit at the end: "1234-5" matches,
                // while "1234-56" and "12345" do not.
                pattern = new Regex(@"(-([0-9]))$");
                return pattern.IsMatch(util.TrimSpaces(value));
            }
            catch (Exception Exc)
            {
                throw new Exception("Erro ao verificar a existência de dígito no campo informado.", Exc);
            }
        }
        
        /// <summary>
        /// Extrei o número de um campo.
        /// </summary>
        /// <param name="value">Campo representativo.</param>
        /// <returns>Retorna o número identificado no campo</returns>
        public Int64 extrairNumero(string value)
        {
            String result = "";
            Int64 retorno = 0;
            try
            {
                // The three alternatives match the leading digit run (group 2), a hyphen (group 3)
                // and a trailing digit run (group 4), and replacing each match with $2 keeps only
                // the leading run. Tracing "1234-5": "1234" stays, and "-" and "5" become empty,
                // giving "1234". A string without a hyphen, such as "987", is consumed whole by
                // group 2 and kept.
                pattern = new Regex(@"((^[0-9]*[0-9])|(-)|([0-9]*[0-9]$))");

                result = pattern.Replace(value, "$2");
                // Empty input yields 0. Other characters in the middle survive the replace, so
                // "12a34" leaves "12a", and Convert.ToInt64 then throws FormatException, which is
                // wrapped below. Values above Int64.MaxValue overflow and are wrapped the same
                // way.
                if (!String.IsNullOrEmpty(result))
                {
                    retorno = Convert.ToInt64(result);
                }
                else
                {
                    retorno = 0;
                }

                return retorno;
            }
            catch (ArgumentException Exc)
            {
                throw new ArgumentException("A string é nula ou vazia.", Exc);
            }
            catch (Exception Exc)
            {
                throw new Exception("Erro ao extrair o dígito.", Exc);
            }
        }

        /// <summary>
        /// Extrai o dígito de conta.
        /// </summary>
        /// <param name="value">Campo representativo.</param>
        /// <returns>Retorna o dígito do campo.</returns>
        public String extrairDigito(String value)
        {
            String result = "";
            String retorno = "";

            try
            {
                // Returns an empty string unless the value ends in a hyphen and one digit, so
                // "12345" gives "" rather than "5".
                if (hasDigit(util.TrimSpaces(value)))
                {
                    pattern = new Regex(@"((^[0-9]*[0-9])|(-)|([0-9]*[0-9]$))");
    
                    // Replacing with $4 keeps only the trailing digit run and drops the leading
                    // run and the hyphen, so "1234-5" gives "5".
                    result = pattern.Replace(value, "$4");
                    if (!String.IsNullOrEmpty(result))
                    {
                        retorno = result;
                    }
                    else
                    {
                        retorno = "";
                    }
                }

                return retorno;
            }
            catch (ArgumentException Exc)
            {
                throw new ArgumentException("A string é nula ou vazia.", Exc);
            }
            catch (Exception Exc)
            {
                throw new Exception("Erro ao extrair o dígito", Exc);
            }
        }
        
        #endregion
    }
}
