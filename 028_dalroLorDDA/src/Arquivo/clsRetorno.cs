/*
 * Reads a bank return file and fills this object's segment lists with its records. loadRetorno
 * takes the bank code from the first three characters, hands the whole text to that bank's reader
 * and copies out the lists the reader exposes. It then checks zero-based offsets 76 to 78 and,
 * when they read 422, also runs BancoSafra. Records for code 041 come from
 * RetornoBanrisul240Servico and are converted to clsSegmentoA by ObterDadosBanrisulSegmentoA. Each
 * branch overwrites only the lists it handles, so on a reused instance the other lists keep
 * earlier values.
 */
using dalroLor_DDA.Arquivo.Banco;
using dalroLor_DDA.DDA.Arquivo.Banco;
using dalroLor_DDA.DDA.ServicosBancarios.PagFor;
using dalroLor_DDA.DDA.ServicosBancarios.Segmento_N;
using dalroLor_DDA.DDA.ServicosBancarios.Segmento_O;
using dalroLor_DDA.DDA.ServicosBancarios.Segmento_Z;
using dalroLor_DDA.ServicosBancarios.Segmento_A;
using dalroLor_DDA.ServicosBancarios.Segmento_B;
using dalroLor_DDA.ServicosBancarios.Segmento_J;
using dalroLor_DDA.ServicosBancarios.Segmento_Safra;
using Mivorio.ArquivosBancarios.Bancos.Banrisul.Entidade;
using Mivorio.Empresarial.Negocios.Exportacoes.Retorno;
using System;
using System.Collections.Generic;
using System.Linq;

namespace dalroLor_DDA.Arquivo
{
    public class clsRetorno
    {
        #region DDA - Bancos

        /// <summary>
        /// One reader field per bank; bncBradesco serves the "000" branch and bancoBradesco237 the
        /// "237" branch, and loadRetorno replaces whichever it uses with a new instance on each
        /// call.
        /// </summary>
        private dalroLor_DDA.Arquivo.Banco.BancoDoBrasil bncBrasil;
        private dalroLor_DDA.Arquivo.Banco.BancoBradesco bncBradesco;
        private dalroLor_DDA.Arquivo.Banco.BancoBradesco bancoBradesco237;
        private dalroLor_DDA.Arquivo.Banco.BancoItau bncItau;
        private dalroLor_DDA.Arquivo.Banco.BancoHSBC bncHSBC;
        private dalroLor_DDA.Arquivo.Banco.BancoSafra bncSafra;
        private BancoSicredi bncSicredi;
        private Banco.BancoCaixaEconomica bncCaixa;
        private BancoSantander bncSantander;
        private string _Retorno = "";

        public string Retorno { get { return _Retorno; } set { _Retorno = value; } }
        #endregion

        #region Propriedades

        /// <summary>
        /// Each list starts empty; loadRetorno replaces a whole list with the reader's list rather
        /// than appending to it.
        /// </summary>
        private List<dalroLor_DDA.ServicosBancarios.Segmento_A.clsSegmentoA> _lstSegmentoA = new List<dalroLor_DDA.ServicosBancarios.Segmento_A.clsSegmentoA>();
        public List<dalroLor_DDA.ServicosBancarios.Segmento_A.clsSegmentoA> lstSegmentoA { get { return _lstSegmentoA; } set { _lstSegmentoA = value; } }

        private List<dalroLor_DDA.ServicosBancarios.Segmento_B.clsSegmentoB> _listaSegmentoB
                            = new List<dalroLor_DDA.ServicosBancarios.Segmento_B.clsSegmentoB>();

        public List<dalroLor_DDA.ServicosBancarios.Segmento_B.clsSegmentoB> ListaSegmentoB
        {
            get { return _listaSegmentoB; }
            set { _listaSegmentoB = value; }
        }


        private List<clsSegmentoJ> _lstSegmentoJ = new List<clsSegmentoJ>();

        public List<clsSegmentoJ> lstSegmentoJ
        {
            get { return _lstSegmentoJ; }
            set { _lstSegmentoJ = value; }
        }

        private List<SegmentoO> _lstSegmentoO = new List<SegmentoO>();

        public List<SegmentoO> lstSegmentoO { get { return _lstSegmentoO; } set { _lstSegmentoO = value; } }

        private List<SegmentoN> _lstSegmentoN = new List<SegmentoN>();

        public List<SegmentoN> lstSegmentoN { get { return _lstSegmentoN; } set { _lstSegmentoN = value; } }


        private List<RetornoBradesco> _dadosRetornoBradesco = new List<RetornoBradesco>();

        public List<RetornoBradesco> dadosRetornoBradesco { get { return _dadosRetornoBradesco; } set { _dadosRetornoBradesco = value; } }


        private List<RetornoSafraSegmento> _dadosRetornoSegmentoSafra = new List<RetornoSafraSegmento>();
        public List<RetornoSafraSegmento> dadosRetornoSafraSegmento { get { return _dadosRetornoSegmentoSafra; } set { _dadosRetornoSegmentoSafra = value; } }

        private List<SegmentoZ> _lstSegmentoZ = new List<SegmentoZ>();
        public List<SegmentoZ> lstSegmentoZ { get { return _lstSegmentoZ; } set { _lstSegmentoZ = value; } }
        #endregion

        public clsRetorno() { }

        /// <summary>
        /// These overloads set the A and/or J lists directly; the other lists stay as their empty
        /// initializer lists, and a null argument leaves that property null.
        /// </summary>
        public clsRetorno(List<dalroLor_DDA.ServicosBancarios.Segmento_A.clsSegmentoA> _lstSegA)
        {
            this.lstSegmentoA = _lstSegA;
        }

        public clsRetorno(List<clsSegmentoJ> _lstSegJ)
        {
            this.lstSegmentoJ = _lstSegJ;
        }

        public clsRetorno(List<dalroLor_DDA.ServicosBancarios.Segmento_A.clsSegmentoA> _lstSegA, List<clsSegmentoJ> _lstSegJ)
        {
            this.lstSegmentoA = _lstSegA;
            this.lstSegmentoJ = _lstSegJ;
        }


        #region Metodos
        /// <summary>
        /// The connection string reaches only the readers for codes 000, 033 and 748; the other
        /// branches ignore it.
        /// </summary>
        public clsRetorno loadRetorno(string strRetorno, string conexao)
        {
            clsRetorno retorno = new clsRetorno();
            // Substring throws ArgumentOutOfRangeException when strRetorno has fewer than 3
            // characters.
            string banco = strRetorno.Substring(0, 3);

            // Codes match exactly; a code with no case runs no reader and leaves every list as it
            // was, though the offset-76 check below still runs.
            switch (banco)
            {
                case "001":
                    bncBrasil = new BancoDoBrasil();                    
                    bncBrasil.lerRetorno(strRetorno);
                    lstSegmentoA = bncBrasil.listaSegmentoA;
                    lstSegmentoJ = bncBrasil.listaSegmentoJ;                    
                    break;                
                // Code "000" uses BancoBradesco's two-argument reader, which also receives the
                // connection string; its records are sorted by CodigoLancamento before being
                // stored, and no segment list is touched.
                case "000":
                    bncBradesco = new BancoBradesco();
                    bncBradesco.LerRetorno(strRetorno, conexao);
                    
                        dadosRetornoBradesco = (from o in bncBradesco.dadosRetornoBradesco
                                                orderby o.CodigoLancamento
                                                select o).ToList();
                    break;
                // Segment A records from RetornoBanrisul240Servico are converted to clsSegmentoA
                // objects; no other list is set for this code.
                case "041":
                    var retornoBanrisul = new RetornoBanrisul240Servico(strRetorno);
                    var segmentosA = retornoBanrisul.ObterSegmentosA();
                    lstSegmentoA = ObterDadosBanrisulSegmentoA(segmentosA);                
                    break;
                // Code "237" uses a fresh BancoBradesco through the one-argument LerRetorno and
                // takes four lists: A, J, N and O.
                case "237":
                    bancoBradesco237 = new BancoBradesco();
                    bancoBradesco237.LerRetorno(strRetorno);
                    lstSegmentoA = bancoBradesco237.ListaSegmentoAClasse;
                    lstSegmentoJ = bancoBradesco237.ListaSegmentoJClasse;
                    lstSegmentoN = bancoBradesco237.ListaSegmentoNClasse;
                    lstSegmentoO = bancoBradesco237.ListaSegmentoOClasse;
                    break;
                case "341":
                    bncItau = new BancoItau();
                    bncItau.lerRetorno(strRetorno);
                    lstSegmentoA = bncItau.listaSegmentoA;
                    lstSegmentoJ = bncItau.listaSegmentoJ;
                    lstSegmentoO = bncItau.listaSegmentoO;
                    lstSegmentoN = bncItau.listaSegmentoN;
                    break;
                case "399":
                    bncHSBC = new BancoHSBC();
                    bncHSBC.lerRetorno(strRetorno);
                    lstSegmentoA = bncHSBC.listaSegmentoA;
                    lstSegmentoJ = bncHSBC.listaSegmentoJ;
                    break;
                case "104":
                    bncCaixa = new BancoCaixaEconomica();
                    bncCaixa.lerRetorno(strRetorno);
                    lstSegmentoA = bncCaixa.listaSegmentoA;
                    lstSegmentoJ = bncCaixa.listaSegmentoJ;
                    lstSegmentoZ = bncCaixa.listaSegmentoZ;
                    break;
                // BancoSantander and BancoSicredi get the connection string in their constructors
                // rather than in LerRetorno; this branch is the only one that sets ListaSegmentoB.
                case "033":
                    bncSantander = new BancoSantander(conexao);
                    bncSantander.LerRetorno(strRetorno);
                    lstSegmentoA = bncSantander._segmentosA;
                    ListaSegmentoB = bncSantander._segmentosB;
                    lstSegmentoJ = bncSantander._segmentosJ;
                    lstSegmentoO = bncSantander._segmentosO;
                    lstSegmentoZ = bncSantander._segmentosZ;
                    break;

                case "748":
                    bncSicredi = new BancoSicredi(conexao);
                    bncSicredi.LerRetorno(strRetorno);
                    lstSegmentoJ = bncSicredi._segmentosJ;
                    break;
            }
            //Ler o Retorno do Safra
            banco = strRetorno.Substring(76, 3);

            // Runs regardless of the switch, so one text can feed both a bank branch and
            // BancoSafra. The offset-76 read above throws for text shorter than 79 characters,
            // after the switch branch has already assigned its lists.
            if (banco == "422")
            {
                bncSafra = new BancoSafra();
                bncSafra.lerRetorno(strRetorno);
                dadosRetornoSafraSegmento = bncSafra.ListaSegmentoLiquidacao;
            }

            // Returns the new clsRetorno created at the start, whose lists are still empty, not
            // this instance; callers find the parsed lists on the object loadRetorno was called
            // on.
            return retorno;
            
        }

        /// <summary>
        /// Maps each RegistroDetalheBanrisulCnab240A record to a clsSegmentoA field by field,
        /// keeping input order; an empty input gives an empty list. Any parse failure throws out of
        /// the loop, so no partial list is returned and lstSegmentoA in loadRetorno stays
        /// unassigned.
        /// </summary>
        private List<clsSegmentoA> ObterDadosBanrisulSegmentoA(List<RegistroDetalheBanrisulCnab240A> registrosA)
        {
            var segmentosA = new List<clsSegmentoA>();
            foreach (var registroSegmentoA in registrosA)
            {
                var objSegmentoA = new clsSegmentoA();
                objSegmentoA.Controle.Lote = registroSegmentoA.LoteServico;
                objSegmentoA.Controle.Registro = registroSegmentoA.TipoRegistro;
                objSegmentoA.Controle.NrBanco = registroSegmentoA.NumeroBanco;
                // Dates must be exactly ddMMyyyy; an all-zero effective date is not assigned.
                // ToString then formats with the current culture, so the stored text changes
                // with the machine's locale.
                objSegmentoA.Credito.Data = DateTime.ParseExact(registroSegmentoA.DataCredito, "ddMMyyyy", System.Globalization.CultureInfo.InvariantCulture).ToString();
                // Unlike this field, DataCredito above gets no all-zero check, so a credit date of
                // 00000000 makes ParseExact throw; a field of spaces also survives Trim('0') here
                // and throws.
                if (registroSegmentoA.DataEfetivacaoCredito.Trim('0') != "")
                    objSegmentoA.Credito.DataRealPagamento = DateTime.ParseExact(registroSegmentoA.DataEfetivacaoCredito, "ddMMyyyy", System.Globalization.CultureInfo.InvariantCulture).ToString();
                objSegmentoA.Credito.NossoNumero = registroSegmentoA.NossoNumero;
                objSegmentoA.Credito.SeuNumero = registroSegmentoA.SeuNumero.ToString();
                objSegmentoA.Credito.TipoMoeda = registroSegmentoA.TipoMoeda;
                // Amounts carry two implied decimals, e.g. "000000012345" becomes 123.45. An
                // all-zero field trims to "" and is padded back to "0". Parsing the
                // "{0:#.00}" text back depends on the current culture's decimal separator.
                objSegmentoA.Credito.ValorPagamento = double.Parse(string.Format("{0:#.00}", Convert.ToDecimal(registroSegmentoA.ValorACreditar.TrimStart('0').PadLeft(1, '0')) / 100));
                // Same conversion for the amount actually credited; a field of spaces survives
                // TrimStart('0') and makes Convert.ToDecimal throw.
                objSegmentoA.Credito.ValorRealPagamento = double.Parse(string.Format("{0:#.00}", Convert.ToDecimal(registroSegmentoA.ValorCreditoEfetuado.TrimStart('0').PadLeft(1, '0')) / 100));
                objSegmentoA.Favorecido.Nome = registroSegmentoA.NomeFornecedor;
                objSegmentoA.Favorecido.NrCpfCnpjEntidadeEmpresa = registroSegmentoA.NumeroCpfCnpjFornecedor;
                objSegmentoA.Favorecido.TipoInscricao = registroSegmentoA.TipoMovimento;
                // int.Parse throws on a blank or non-numeric instruction code, which aborts the
                // whole conversion.
                objSegmentoA.Servico.CodigoMovimento = int.Parse(registroSegmentoA.CondigoInstrucaoMovimento);
                objSegmentoA.Servico.NrRegistro = registroSegmentoA.TipoRegistro;
                objSegmentoA.Servico.Segmento = registroSegmentoA.CodigoSegmento;
                objSegmentoA.Servico.TipoMovimento = registroSegmentoA.TipoMovimento;
                segmentosA.Add(objSegmentoA);
            }
            return segmentosA;
        }
        #endregion
    }
}
