/*
 * Builds a bank remittance file from a file header, payment batches and a file trailer, and keeps
 * it both as one string and as a list of per-line content objects. GerarRemessa picks a generator
 * by the three-digit bank code and stores the text in strRemessa. loadConteudo then splits that
 * text through StringToList and wraps each line. strRemessa is the state these three methods
 * share, so Conteudo reflects only the most recent GerarRemessa call. GerarRemessa works on its
 * own parameters and never reads the batch properties or the constructor arguments.
 */
using dalroLor_DDA.Arquivo.Banco;
using dalroLor_DDA.DDA.Arquivo.Banco;
using dalroLor_DDA.DDA.ServicosBancarios.Segmento_N;
using dalroLor_DDA.DDA.ServicosBancarios.Segmento_O;
using dalroLor_DDA.Layout.HeaderArquivo;
using dalroLor_DDA.Layout.TrailerArquivo;
using dalroLor_DDA.ServicosBancarios.Segmento_A;
using dalroLor_DDA.ServicosBancarios.Segmento_J;
using System.Collections.Generic;

namespace dalroLor_DDA.Arquivo
{
    public class clsRemessa
    {
        #region Instancias e Variáveis

        /// <summary>
        /// One generator field per bank; GerarRemessa replaces the matching one with a fresh
        /// instance on every call, so none carries state from one call to the next.
        /// </summary>
        protected dalroLor_DDA.Arquivo.Banco.BancoDoBrasil bncBrasil;
        protected dalroLor_DDA.Arquivo.Banco.BancoBradesco bncBradesco;
        protected dalroLor_DDA.Arquivo.Banco.BancoItau bncItau;
        protected dalroLor_DDA.Arquivo.Banco.BancoHSBC bncHSBC;
        protected dalroLor_DDA.Arquivo.Banco.BancoCaixaEconomica bncCaixa;
        
        #endregion
        #region Propriedades

        private clsHeaderDoArquivo _headerArquivo = new clsHeaderDoArquivo();
        public clsHeaderDoArquivo headerArquivo { get { return _headerArquivo; } set { _headerArquivo = value;} }

        private clsLoteA _LoteA = new clsLoteA();

        public clsLoteA LoteA { get { return _LoteA; }
            set { _LoteA = value; } }

        private clsLoteJ _LoteJ = new clsLoteJ();

        public clsLoteJ LoteJ { get { return _LoteJ; }
            set { _LoteJ = value; } }

        private LoteO _loteO = new LoteO();

        public LoteO LoteO { get { return _loteO; } set { _loteO = value; } }



        private LoteN _loteN = new LoteN();
        public LoteN LoteN { get { return _loteN; } set { _loteN = value; } }


        private clsTrailerDoArquivo _trailerArquivo = new clsTrailerDoArquivo();
        public clsTrailerDoArquivo trailerArquivo { get { return _trailerArquivo; } set { _trailerArquivo = value; } }

        private List<dalroLor_DDA.Arquivo.Banco.clsConteudoArquivo> _Conteudo = new List<dalroLor_DDA.Arquivo.Banco.clsConteudoArquivo>();
        public List<dalroLor_DDA.Arquivo.Banco.clsConteudoArquivo> Conteudo { get { return _Conteudo; } set { _Conteudo = value; } }

        protected string strRemessa = "";
        protected string _Remessa = "";
        #endregion
        #region Construtores

        /// <summary>
        /// The field initializers already created these objects, so this swaps in second fresh
        /// instances; LoteN and Conteudo keep their initializer values.
        /// </summary>
        public clsRemessa()
        {
            this.headerArquivo = new clsHeaderDoArquivo();
            this.LoteA = new clsLoteA();
            this.LoteJ = new clsLoteJ();
            this.LoteO = new LoteO();
            this.trailerArquivo = new clsTrailerDoArquivo();
        }

        /// <summary>
        /// The fresh objects made first are immediately overwritten by the arguments, so a null
        /// argument leaves that property null; LoteN is not a parameter and keeps its initializer
        /// instance.
        /// </summary>
        public clsRemessa(clsHeaderDoArquivo headerArquivo, clsLoteA LoteA, clsLoteJ LoteJ, LoteO loteO, clsTrailerDoArquivo trailerArquivo)
        {
            this.headerArquivo = new clsHeaderDoArquivo();
            this.LoteA = new clsLoteA();
            this.LoteJ = new clsLoteJ();
            this.LoteO = new LoteO();
            this.trailerArquivo = new clsTrailerDoArquivo();

            this.headerArquivo = headerArquivo;
            this.LoteA = LoteA;
            this.LoteJ = LoteJ;
            this.LoteO = loteO;
            this.trailerArquivo = trailerArquivo;
        }

        #endregion
        #region Metodos

        /// <summary>
        /// Splits only on CRLF pairs and drops empty entries, so a header line, a blank line and a
        /// trailer line, each ending in CRLF, yield two entries; lines separated by a bare LF stay
        /// joined in one entry.
        /// </summary>
        protected List<string> StringToList()
        {
            List<string> retorno;
            retorno = new List<string>(strRemessa.Split(new string[] { "\r\n" }, System.StringSplitOptions.RemoveEmptyEntries));
            return retorno;
        }

        /// <summary>
        /// Turns each non-empty line of strRemessa into one content object, in file order; an empty
        /// strRemessa gives an empty list. Any exception from splitting or from a content
        /// constructor is rethrown wrapped, with the original as inner exception, so no partial
        /// list comes back.
        /// </summary>
        protected List<dalroLor_DDA.Arquivo.Banco.clsConteudoArquivo> loadConteudo()
        {
            List<dalroLor_DDA.Arquivo.Banco.clsConteudoArquivo> retorno = new List<dalroLor_DDA.Arquivo.Banco.clsConteudoArquivo>();
            
            try
            {
                foreach (string linha in StringToList()) {
                    retorno.Add(new dalroLor_DDA.Arquivo.Banco.clsConteudoArquivo(linha));
                }                    
                return retorno;
            }
            catch (System.Exception ex)
            {
                throw new System.Exception("myMsg", ex);
            }
        }

        public string GerarRemessa(string nrbanco, 
            clsHeaderDoArquivo headerArquivo, 
            clsLoteA LoteA, 
            clsLoteJ LoteJ, 
            LoteO loteO, 
            LoteN loteN,
            clsTrailerDoArquivo trailerArquivo)
        {
            // Cleared first so that an unrecognised bank code yields an empty string and an empty
            // Conteudo instead of the previous call's text.
            strRemessa = "";

            // Codes match exactly, so "1" or " 001" run no generator. The generators take
            // different batch subsets: BancoBradesco only LoteJ, BancoDoBrasil and BancoHSBC LoteA
            // and LoteJ, BancoItau and BancoCaixaEconomica LoteA, LoteJ, loteO and loteN; only
            // headerArquivo and trailerArquivo go to every one.
            switch (nrbanco)
            {
                case "001":
                    bncBrasil = new Banco.BancoDoBrasil();
                    strRemessa = bncBrasil.gerarRemessa(headerArquivo, LoteA, LoteJ, trailerArquivo);
                    break;
                case "237":
                    bncBradesco = new dalroLor_DDA.Arquivo.Banco.BancoBradesco();
                    strRemessa = bncBradesco.gerarRemessa(headerArquivo, LoteJ, trailerArquivo);
                    break;
                case "341":
                    bncItau = new Banco.BancoItau();
                    strRemessa = bncItau.gerarRemessa(headerArquivo, LoteA, LoteJ, loteO, loteN,trailerArquivo);
                    break;
                case "399":
                    bncHSBC = new dalroLor_DDA.Arquivo.Banco.BancoHSBC();
                    strRemessa = bncHSBC.gerarRemessa(headerArquivo, LoteA, LoteJ, trailerArquivo);
                    break;
                case "104":
                    bncCaixa = new Banco.BancoCaixaEconomica();
                    strRemessa = bncCaixa.gerarRemessa(headerArquivo, LoteA, LoteJ, loteO, loteN, trailerArquivo);
                    break;
            }

            // Rebuilt on every call, replacing any list assigned earlier through the Conteudo
            // setter.
            Conteudo = loadConteudo();

            return strRemessa;
        }

        #endregion
    }
}
