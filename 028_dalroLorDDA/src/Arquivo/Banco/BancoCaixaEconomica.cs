/*
 * Builds and reads the fixed-width bank payment files for bank number 104. Field widths on each
 * written line add up to 240. gerarRemessa writes one file header, a lot of A lines with optional
 * B lines, a lot of J lines each followed by a J-52 line, and a lot of N lines. Each lot sits
 * between its own header and trailer, and one file trailer closes the file. All writers share
 * instance counters for lot number, sequence number, detail count and paid value, so one instance
 * must write the lines in that order. lerRetorno splits a return file, groups lines by the letter
 * at index 13, parses each group into typed segment objects and turns occurrence codes into
 * readable text.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using dalroLor_DDA.Arquivo;
using dalroLor_DDA.Arquivo.Banco;
using dalroLor_DDA.DDA.ServicosBancarios.Segmento_N;
using dalroLor_DDA.DDA.ServicosBancarios.Segmento_O;
using dalroLor_DDA.DDA.ServicosBancarios.Segmento_Z;
using dalroLor_DDA.Entidade;
using dalroLor_DDA.Layout.ControleServico;
using dalroLor_DDA.Layout.HeaderArquivo;
using dalroLor_DDA.Layout.HeaderLote;
using dalroLor_DDA.ServicosBancarios.Segmento_A;
using dalroLor_DDA.ServicosBancarios.Segmento_J;
using dalroLor_DDA.Utilidades;

namespace dalroLor_DDA.Arquivo.Banco
{
    public class BancoCaixaEconomica
    {
        /// <summary>
        /// Written into the first three positions of every generated line. It is also the value an
        /// A line's payee bank is compared with to decide whether a B line follows. Return lines
        /// are parsed without being checked against it.
        /// </summary>
        protected const string NrBanco = "104";
        /// <summary>
        /// Number of the lot being written. gerarRemessa raises it before each lot header, and the
        /// lot header, detail writers and lot trailer all copy it, so every line of a lot carries
        /// it. Nothing in this class resets it, so a second gerarRemessa on the same instance
        /// continues numbering from the last lot.
        /// </summary>
        protected int NrLote;
        /// <summary>
        /// Lot count written in the file trailer. linhaTrailerArquivo also multiplies it by 2 to
        /// count every lot header and lot trailer in the file's record total.
        /// </summary>
        protected int NrTotalLotes;
        /// <summary>
        /// Sequence number of a line inside the current lot. linhaHeaderArquivo raises it once, but
        /// each detail writer sets it back to 0 before its loop and raises it per line, so the
        /// first detail line of every lot gets 1.
        /// </summary>
        protected int NrRegistro;
        /// <summary>
        /// Running count of detail lines over all lots written so far, including B and J-52 lines.
        /// linhaTrailerLote subtracts its last snapshot to get one lot's count, and
        /// linhaTrailerArquivo adds header and trailer lines to it for the whole file.
        /// </summary>
        protected int NrTotalRegistros;
        /// <summary>
        /// Running sum of paid values over all lots written so far. A lot trailer reports only its
        /// growth since the previous lot trailer.
        /// </summary>
        protected double VlTotalPagamentos;
        protected DateTime data;
        protected string conexao;

        protected clsUtils util = new clsUtils();
        protected clsControle controleArquivo = new clsControle();
        protected clsEmpresa empresaArquivo = new clsEmpresa();
        protected ContaBancaria.clsConta conta = new ContaBancaria.clsConta();
        protected clsInformacaoDoArquivo infoArquivo = new clsInformacaoDoArquivo();
        protected clsControle controleLote = new clsControle();
        protected clsServicoLote servicoLote = new clsServicoLote();
        protected clsEmpresa dadosEmpresa = new clsEmpresa();
        protected ContaBancaria.clsConta contaEmpresa = new ContaBancaria.clsConta();
        protected clsEndereco enderecoEmpresa = new clsEndereco();
        protected Layout.TrailerLote.clsTrailerDoLote trailerLote = new Layout.TrailerLote.clsTrailerDoLote();
        protected Layout.TrailerArquivo.clsTrailerDoArquivo trailerArquivo = new Layout.TrailerArquivo.clsTrailerDoArquivo();
        protected int layoutLote = 42;
        /// <summary>
        /// Set by linhaHeaderArquivo from the clock time and written into the 6-wide file sequence
        /// field of the file header.
        /// </summary>
        protected string NrRemessa = "";
        /// <summary>
        /// Value NrTotalRegistros had when the last lot trailer was written. Starts at 0, so the
        /// first lot trailer counts every detail line written so far.
        /// </summary>
        private int NrRegistrosAntesDoLote;
        /// <summary>
        /// Value VlTotalPagamentos had when the last lot trailer was written. It gives each lot
        /// trailer only its own lot's value.
        /// </summary>
        private double VlPagamentosAntesDoLote;

        /// <summary>
        /// Lista de Segmentos - Retorno
        /// </summary>
        public List<string> lstHeader = new List<string>();
        public List<string> lstSegmento = new List<string>();
        /// <summary>
        /// Raw return lines grouped by segment letter. lerRetorno replaces these lists with new
        /// empty ones at the start of every call before filling them.
        /// </summary>
        public List<string> lstSegmentoA = new List<string>();
        public List<string> lstSegmentoJ = new List<string>();
        public List<string> lstSegmentoO = new List<string>();
        public List<string> lstSegmentoN = new List<string>();
        public List<string> lstSegmentoZ = new List<string>();

        /// <summary>
        /// Parsed A records from the last return file that held A lines. It stays null on a new
        /// instance until lerRetorno finds at least one A line.
        /// </summary>
        private List<clsSegmentoA> _listaSegmentoA;
        public List<clsSegmentoA> listaSegmentoA
        {
            get { return _listaSegmentoA; }
            set { _listaSegmentoA = value; }
        }

        /// <summary>
        /// Parsed J records, kept by the same rule as listaSegmentoA and filled by
        /// carregarRetornoJ.
        /// </summary>
        private List<clsSegmentoJ> _listaSegmentoJ;
        public List<clsSegmentoJ> listaSegmentoJ
        {
            get { return _listaSegmentoJ; }
            set { _listaSegmentoJ = value; }
        }

        /// <summary>
        /// Parsed O records, filled by carregarRetornoO under the same rule.
        /// </summary>
        private List<SegmentoO> _listaSegmentoO;
        public List<SegmentoO> listaSegmentoO
        {
            get { return _listaSegmentoO; }
            set { _listaSegmentoO = value; }
        }

        /// <summary>
        /// Parsed N records, filled by carregarRetornoN under the same rule.
        /// </summary>
        private List<SegmentoN> _listaSegmentoN;
        public List<SegmentoN> listaSegmentoN
        {
            get { return _listaSegmentoN; }
            set { _listaSegmentoN = value; }
        }

        /// <summary>
        /// Parsed Z records, filled by carregarRetornoZ under the same rule.
        /// </summary>
        private List<SegmentoZ> _listaSegmentoZ;
        public List<SegmentoZ> listaSegmentoZ
        {
            get { return _listaSegmentoZ; }
            set { _listaSegmentoZ = value; }
        }

        #region DESTRUTOR DA CLASSE
        ~BancoCaixaEconomica()
        {

        }
        #endregion

        /// <summary>
        /// Gera Remessa
        /// </summary>
        /// <param name="headerArquivo">Header do Arquivo</param>
        /// <param name="LoteA">Lote A</param>
        /// <param name="LoteJ">Lote J</param>
        /// <param name="loteO">Lote O</param>
        /// <param name="loteN">Lote N</param>
        /// <param name="trailerArquivo">Trailler do Aquivo</param>
        /// <returns></returns>
        public string gerarRemessa(clsHeaderDoArquivo headerArquivo, clsLoteA LoteA, clsLoteJ LoteJ,  LoteO loteO,  LoteN loteN, Layout.TrailerArquivo.clsTrailerDoArquivo trailerArquivo)
        {
            // The file text is built by appending in write order. The detail writers end each of
            // their lines with Environment.NewLine themselves, so a newline is appended here only
            // after header and trailer lines.
            string conteudo = "";
            try
            {

                #region HEADER DO ARQUIVO

                // The file header must come first. It stores the caller's account in conta and the
                // company in empresaArquivo, and every lot header below reads its agency, account
                // and company inscription from those fields, not from its own header object.
                conteudo += linhaHeaderArquivo(headerArquivo) + System.Environment.NewLine;

                #endregion

                #region SEGMENTO A & HEADER/TRAILLER DO LOTE

                //Incremento contador de linhas header do lote
                NrLote = NrLote + 1;

                //Escrevo a linha header do lote
                conteudo += linhaHeaderLote(LoteA.headerLote) + System.Environment.NewLine;

                // Resets NrRegistro, writes each A line and any B line that follows it, and adds
                // this lot's line count to NrTotalRegistros. The running paid value grows by each
                // A line's payment.
                conteudo += linhaDetalheSegmentoA(LoteA.Transacoes);

                //Incremento quantidade de lotes
                NrTotalLotes = NrTotalLotes + NrLote;

                // linhaTrailerLote ignores the object passed in and takes its count and value from
                // the counters, so it must run right after this lot's details and before the next
                // lot's details. Example: 3 A lines, one with a B line, give NrRegistro 4, so this
                // trailer writes 4 + 2 = 6.
                conteudo += linhaTrailerLote(LoteA.trailerLote) + System.Environment.NewLine;

                #endregion

                #region SEGMENTO J & HEADER/TRAILLER DO LOTE
                //Incremento contador de linhas header do lote
                NrLote = NrLote + 1;

                //Escrevo a linha header do lote
                conteudo += linhaHeaderLote(LoteJ.headerLote) + System.Environment.NewLine;

                // Each J item yields its J line followed by a J-52 line, and both add one to
                // NrTotalRegistros.
                conteudo += linhaDetalheSegmentoJ(LoteJ.Transacoes);

                //Incremento quantidade de lotes
                NrTotalLotes = NrTotalLotes + 1;

                // Continuing the example, 2 J items raise NrTotalRegistros from 4 to 8, so this
                // trailer writes 8 - 4 + 2 = 6 and only the J payments' value.
                conteudo += linhaTrailerLote(LoteJ.trailerLote) + System.Environment.NewLine;

                #endregion

                #region SEGMENTO(ACETO BANCARIO DDA)& HEADER/TRAILLER DO LOTE

                //Incremento contador de linhas header do lote
                NrLote = NrLote + 1;

                //Incremento quantidade de lotes
                NrTotalLotes = NrTotalLotes + 1;

                //Escrevo a linha header do lote
                conteudo += linhaHeaderLote(loteN.HeaderLote) + System.Environment.NewLine;

                // The N lines already end in a newline.
                conteudo += linhaDetalheSegmentoN(loteN.Transacoes);

                // The field trailerLote is passed instead of the N lot's own trailer. The output
                // is the same either way, because linhaTrailerLote reads only the instance
                // counters.
                conteudo += linhaTrailerLote(trailerLote) + System.Environment.NewLine;
                
                #endregion


                #region TRAILLER DO ARQUIVO
                //Gerar o trailler do arquivo
                conteudo += linhaTrailerArquivo(trailerArquivo) + System.Environment.NewLine;

                #endregion

                return conteudo;
            }
            catch (Exception ex)
            {
                // Any exception from a line writer ends here, so no partial file text is returned.
                // The A, file header and lot header writers pass their exception as
                // InnerException; the J and N writers pass only its message folded into their
                // text.
                throw new Exception("Ocorreu um erro durante a geração da remessa.", ex);
            }
        }

        /*
         * Escreve uma string com o padrão 741 referente ao header do arquivo
         */
        public string linhaHeaderArquivo(clsHeaderDoArquivo headerArquivo)
        {
            string retorno = "";

            // NrRemessa uses the format Hmmss, whose hour has no leading zero. For example,
            // 9:05:07 gives "90507" (5 characters) and 14:05:07 gives "140507" (6 characters),
            // both written into the 6-wide field below.
            data = new DateTime();
            data = DateTime.Now;
            NrRemessa = data.ToString("Hmmss");

            // controleArquivo is filled and kept, but the line below writes its bank, lot and
            // record positions from NrBanco and literals, not from this object.
            controleArquivo = headerArquivo.Controle;
            controleArquivo.NrBanco = NrBanco;
            controleArquivo.Lote = 0;
            // The raise here does not reach any detail line, because the first detail writer sets
            // NrRegistro back to 0.
            NrRegistro = NrRegistro + 1;
            controleArquivo.Registro = NrRegistro;
            controleArquivo.CNAB = "";

            // empresaArquivo and conta are kept in fields on purpose: linhaHeaderLote reads the
            // company inscription, movement parameter, agency and account from them later.
            empresaArquivo = headerArquivo.Empresa;

            conta = headerArquivo.Conta;

            infoArquivo = headerArquivo.InfoArquivo;
            // LayoutArquivo is set to 80 whatever the caller supplied, and that value is what goes
            // into the 3-wide layout field below.
            infoArquivo.LayoutArquivo = 80;

            try
            {
                retorno = "";
                // Widths in this sequence add up to 240:
                // 3+4+1+9+1+14+6+2+1+1+3+4+3+5+1+12+1+1+30+30+10+1+8+6+6+3+5+20+20+11+3+3+2+10.
                // Changing one width shifts every later field, so keep the sum at 240.
                retorno += util.Preencher(NrBanco, 3, false, false);
                retorno += util.Preencher("0000", 4, false, false);
                retorno += util.Preencher("0", 1, false, false);

                retorno += util.Preencher("", 9, false, true);
                retorno += util.Preencher(empresaArquivo.TipoInscricao, 1, false, false);
                retorno += util.Preencher(empresaArquivo.NrCpfCnpj, 14, false, false);
                retorno += util.Preencher(empresaArquivo.NrConvenio, 6, false, false);
                // Parâmetro de Movimento
                retorno += util.Preencher(conta.ParametroMovimento, 2, true, true);
                retorno += util.Preencher("T", 1, false, false);
                retorno += util.Preencher(" ", 1, false, false);
                retorno += util.Preencher(" ", 3, true, true);
                retorno += util.Preencher("0000", 4, false, false);
                retorno += util.Preencher("", 3, true, true);
                retorno += util.Preencher(conta.NrAgencia, 5, false, false);
                retorno += util.Preencher(conta.DVAgencia, 1, false, false);
                // With an operation code, the 12 account positions split into 4 for the operation
                // and 8 for the account number. Without one, the account number takes all 12, so
                // the line length is the same either way.
                if (conta.Operacao != "")
                {
                    retorno += util.Preencher(conta.Operacao, 4, false, false) + util.Preencher(conta.NrConta, 8, false, false);
                }
                else
                {
                    retorno += util.Preencher(conta.NrConta, 12, false, false);
                }

                retorno += util.Preencher(conta.DVConta, 1, false, false);
                retorno += util.Preencher(conta.DVAgConta, 1, false, false);
                retorno += util.Preencher(empresaArquivo.Nome, 30, true, true);
                retorno += util.Preencher("CAIXA", 30, true, true);
                retorno += util.Preencher(" ", 10, true, true);
                retorno += util.Preencher("1", 1, false, true);
                // Generation date and time come from the caller's infoArquivo as given. Only
                // NrRemessa, just below, comes from the clock.
                retorno += util.Preencher(infoArquivo.DataGeracao, 8, false, true);
                retorno += util.Preencher(infoArquivo.HoraGeracao, 6, false, true);
                retorno += util.Preencher(NrRemessa, 6, false, false);
                retorno += util.Preencher(infoArquivo.LayoutArquivo, 3, false, false);
                retorno += util.Preencher(infoArquivo.Densidade, 5, false, false);
                retorno += util.Preencher(" ", 20, true, true);
                retorno += util.Preencher(" ", 20, true, true);
                retorno += util.Preencher(" ", 11, true, true);
                retorno += util.Preencher(" ", 3, true, true);
                retorno += util.Preencher("000", 3, true, true);
                retorno += util.Preencher(" ", 2, true, true);
                retorno += util.Preencher(" ", 10, true, true);

                return retorno;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha header do arquivo.", ex);
            }
        }

        /*
         * Preenche o objeto de controle da linha header do Lote
         */
        public clsControle setControleLote(clsControle controleLote)
        {
            // Changes the caller's control object in place and returns the same reference. The lot
            // number comes from NrLote, so gerarRemessa raises NrLote before each lot header calls
            // this.
            try
            {
                controleLote.NrBanco = NrBanco;
                controleLote.Lote = NrLote;
                controleLote.Registro = 1;

                return controleLote;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o ajuste do Controle do Lote.", ex);
            }
        }

        /*
         * Preenche o objeto de serviço da linha header do Lote
         */
        public clsServicoLote setServicoLote(clsServicoLote servicoLote)
        {
            // Overwrites service type 98, lot layout 42, operation "C" and commitment type 1 on
            // the passed object, so every lot header carries these values whatever the caller set.
            // FormaPagamento is the only service value written from the caller's data.
            try
            {
                servicoLote.TipoServico = 98;
                servicoLote.LayoutLote = 42;
                servicoLote.TipoOperacao = "C";
                servicoLote.CNAB = "";
                servicoLote.TipoCompromisso = 1;

                return servicoLote;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o ajuste do Serviço do Lote.", ex);
            }
        }

        /*
         * Escreve uma string com o padrão 740 referente ao header do Lote
         */
        public string linhaHeaderLote(clsHeaderDoLote headerLote)
        {
            // Both set methods change the header's own Controle and ServicoLote in place, and the
            // results are also kept in fields.
            controleLote = headerLote.Controle;
            controleLote = setControleLote(controleLote);

            servicoLote = headerLote.ServicoLote;
            servicoLote = setServicoLote(servicoLote);

            // dadosEmpresa supplies the convênio, name, information text, CNAB and occurrence
            // fields. contaEmpresa is stored but the account positions below come from conta,
            // which the file header filled.
            dadosEmpresa = headerLote.Empresa;
            contaEmpresa = headerLote.Conta;
            enderecoEmpresa = headerLote.Endereco;

            string retorno = "";
            try
            {
                // Widths here add up to 240:
                // 3+4+1+1+2+2+3+1+1+14+6+2+4+2+6+5+1+12+1+1+30+40+30+5+15+20+8+2+8+10.
                retorno += util.Preencher(NrBanco, 3, false, false);
                retorno += util.Preencher(controleLote.Lote, 4, false, false);
                retorno += util.Preencher(controleLote.Registro, 1, false, false);
                // Código de remessa/pagamento
                retorno += util.Preencher(servicoLote.TipoOperacao, 1, false, true);
                retorno += util.Preencher(servicoLote.TipoServico, 2, false, false);
                // Tipo Pagamento
                retorno += util.Preencher(servicoLote.FormaPagamento, 2, false, false);
                retorno += util.Preencher(servicoLote.LayoutLote, 3, false, false);

                retorno += util.Preencher("", 1, false, true);
                // Inscription type and number come from empresaArquivo, set by linhaHeaderArquivo.
                // If that method has not run on this instance, they come from the default
                // clsEmpresa the field starts with.
                retorno += util.Preencher(empresaArquivo.TipoInscricao, 1, false, false);
                retorno += util.Preencher(empresaArquivo.NrCpfCnpj, 14, false, false);
                retorno += util.Preencher(dadosEmpresa.NrConvenio, 6, false, false);

                retorno += util.Preencher(servicoLote.TipoCompromisso, 2, false, false);
                retorno += util.Preencher("0001", 4, false, false);
                // Parâmetro de Movimento
                retorno += util.Preencher(conta.ParametroMovimento, 2, false, true);
                retorno += util.Preencher(" ", 6, true, true);
                retorno += util.Preencher(conta.NrAgencia, 5, false, false);
                retorno += util.Preencher(conta.DVAgencia, 1, false, false);

                // Same operation/account split as in the file header, so the 12 account positions
                // keep their length in both cases.
                if (conta.Operacao != "")
                {
                    retorno += util.Preencher(conta.Operacao, 4, false, false) + util.Preencher(conta.NrConta, 8, false, false);
                }
                else
                {
                    retorno += util.Preencher(conta.NrConta, 12, false, false);
                }
                retorno += util.Preencher(conta.DVConta, 1, false, false);

                retorno += util.Preencher(conta.DVAgConta, 1, true, true);

                // Trim and then PadRight(30) leave the name left-aligned with trailing spaces
                // before Preencher gets it. A null name or address part makes Trim throw, and the
                // catch below rewraps that exception.
                retorno += util.Preencher(dadosEmpresa.Nome.Trim().PadRight(30), 30, false, true);
                retorno += util.Preencher(dadosEmpresa.Informacao, 40, false, true);
                retorno += util.Preencher(enderecoEmpresa.Logradouro.Trim().PadRight(30), 30, false, true);
                // Numero is turned into text first, so a numeric address number is also
                // left-aligned and space-padded; 12 becomes "12" followed by three spaces.
                retorno += util.Preencher(enderecoEmpresa.Numero.ToString().Trim().PadRight(5), 5, false, false);
                retorno += util.Preencher(enderecoEmpresa.Complemento.Trim().PadRight(15), 15, false, false);
                retorno += util.Preencher(enderecoEmpresa.Cidade.Trim().PadRight(20), 20, false, false);
                retorno += util.Preencher(enderecoEmpresa.CEP.Trim().PadRight(8), 8, false, false);
                retorno += util.Preencher(enderecoEmpresa.UF.Trim().PadRight(2), 2, false, true);
                retorno += util.Preencher(dadosEmpresa.CNAB, 8, false, true);
				// Ocorrencia is padded on the right with zeros, so "AB" becomes "AB00000000".
				// PadRight never shortens, so a value longer than 10 is handed to Preencher as it
				// is.
				retorno += util.Preencher(dadosEmpresa.Ocorrencia.PadRight(10, '0'), 10, false, true);

                return retorno;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha header do lote.", ex);
            }
        }

        /*
         * Escreve uma string com o padrão 74021 referente ao Segmento A
         */
        public string linhaDetalheSegmentoA(List<clsListaA> lstSegmento)
        {
            // One control and one service object serve every line of the lot. Each item's
            // Transacao, and Complemento when a B line is written, receives a reference to this
            // same pair, so after the loop all items point to objects holding the values of the
            // last line written.
            clsControle controleDetalhe = new clsControle();
            clsServico servicoDetalhe = new clsServico();

            string linhasSegmento = "";
            string stSegmento = "";

            // Restarting at 0 makes the lot's first line sequence number 1, independent of earlier
            // lots.
            NrRegistro = 0; ;

            try
            {
                // NrRegistro counts both A and B lines here, and after the loop the whole count is
                // added to NrTotalRegistros in one step. An empty list returns an empty string and
                // adds nothing, so the lot trailer then counts only header and trailer (0 + 2 =
                // 2).
                foreach (clsListaA item in lstSegmento)
                {
                    stSegmento = "";
                    NrRegistro = NrRegistro + 1;

                    controleDetalhe.NrBanco = NrBanco;
                    controleDetalhe.Lote = NrLote;
                    controleDetalhe.Registro = 3;

                    servicoDetalhe.NrRegistro = NrRegistro;
                    servicoDetalhe.TipoMovimento = 0;
                    servicoDetalhe.CodigoMovimento = 0;
                    servicoDetalhe.Segmento = "A";

                    item.Transacao.Controle = controleDetalhe;
                    item.Transacao.Servico = servicoDetalhe;

                    // Widths add up to 240. Positions 73 to 92 hold SeuNumero (6), CNAB (13) and a
                    // 1-wide 0, which carregarRetornoA reads back as one 20-wide SeuNumero.
                    stSegmento += util.Preencher(item.Transacao.Controle.NrBanco, 3, false, false);
                    stSegmento += util.Preencher(item.Transacao.Controle.Lote, 4, false, false);
                    stSegmento += util.Preencher(item.Transacao.Controle.Registro, 1, false, false);
                    stSegmento += util.Preencher(item.Transacao.Servico.NrRegistro, 5, false, false);
                    stSegmento += util.Preencher(item.Transacao.Servico.Segmento, 1, false, true);
                    stSegmento += util.Preencher(item.Transacao.Servico.TipoMovimento, 1, false, false);
                    stSegmento += util.Preencher(item.Transacao.Servico.CodigoMovimento, 2, false, false);
                    stSegmento += util.Preencher(item.Transacao.ContaFavorecido.CamaraCentralizadora, 3, false, false);
                    stSegmento += util.Preencher(item.Transacao.ContaFavorecido.NrBanco, 3, false, false);
                    stSegmento += util.Preencher(item.Transacao.ContaFavorecido.NrAgencia, 5, false, false);
                    stSegmento += util.Preencher(item.Transacao.ContaFavorecido.DVAgConta, 1, false, true);
                    stSegmento += util.Preencher(item.Transacao.ContaFavorecido.NrConta, 12, false, false);
                    stSegmento += util.Preencher(item.Transacao.ContaFavorecido.DVConta , 1, false, true);
                    stSegmento += util.Preencher("", 1, false, false);
                    stSegmento += util.Preencher(item.Transacao.Favorecido.Nome, 30, false, true);
                    stSegmento += util.Preencher(item.Transacao.Credito.SeuNumero, 6, false, true);
                    stSegmento += util.Preencher(item.Transacao.CNAB, 13, false, true);
                    stSegmento += util.Preencher(0, 1, false, true);
                    stSegmento += util.Preencher(item.Transacao.Credito.DataPagamento, 8, false, false);
                    stSegmento += util.Preencher(item.Transacao.Credito.TipoMoeda, 3, false, false);
                    stSegmento += util.Preencher(item.Transacao.Credito.QtdMoeda, 15, false, false);
                    stSegmento += util.Preencher(item.Transacao.Credito.ValorPagamento, 15, false, false);
                    stSegmento += util.Preencher(item.Transacao.Credito.NossoNumero, 9, false, true);
                    stSegmento += util.Preencher(item.Transacao.CNAB, 3, false, true);
                    stSegmento += util.Preencher(1, 2, false, false);
                    stSegmento += util.Preencher("N", 1, false, false);
                    stSegmento += util.Preencher(1, 1, false, false);
                    stSegmento += util.Preencher(5, 2, false, false);
                    stSegmento += util.Preencher(1, 2, false, false);
                    stSegmento += util.Preencher(item.Transacao.CNAB, 8, false, false); // Campo Cnab em branco
                    stSegmento += util.Preencher(item.Transacao.CNAB, 15, false, false); // Campo Cnab em branco
                    stSegmento += util.Preencher(item.Transacao.Informacao, 40, true, true);
                    stSegmento += util.Preencher(item.Transacao.CodigoFinalidadeDOC, 2, false, true);
                    stSegmento += util.Preencher(item.Transacao.CodigoFinalidadeTED, 5, false, true);
                    stSegmento += util.Preencher(item.Transacao.CodigoFinalidadeComplementar, 2, false, true);
                    stSegmento += util.Preencher(item.Transacao.CNAB, 3, false, true); // Campo Cnab em branco
                    stSegmento += util.Preencher(item.Transacao.Aviso, 1, false, false);
                    stSegmento += util.Preencher(item.Transacao.Ocorrencia, 10, false, true);
                    
                    // Only the A line's payment is summed. A following B line adds to the line
                    // count but not to VlTotalPagamentos.
                    VlTotalPagamentos = VlTotalPagamentos + item.Transacao.Credito.ValorPagamento;

                    // The A line is appended before the B check, so a B line always sits directly
                    // after its own A line.
                    linhasSegmento = linhasSegmento + stSegmento + System.Environment.NewLine;

                    #region DADOS COMPLEMENTARES PARA PIX / BOLETO
                    //Regra para saber se tem que inserir o registro do Segmento B, usado quando o favorecido é de outro banco.
                    if (item.Complemento != null && item.Transacao.ContaFavorecido.NrBanco != NrBanco)
                    {
                        stSegmento = "";

                        controleDetalhe.NrBanco = NrBanco;
                        controleDetalhe.Lote = NrLote;
                        controleDetalhe.Registro = 3;

                        // The pre-increment gives the B line the next sequence number and carries
                        // it into the next A line. Example: a first item with a B line and a
                        // second without give A=1, B=2, A=3, and NrRegistro ends at 3.
                        servicoDetalhe.NrRegistro = ++NrRegistro;
                        servicoDetalhe.TipoMovimento = 0;
                        servicoDetalhe.CodigoMovimento = 0;
                        // Segmento changes on the shared service object, which this item's
                        // Transacao.Servico also references. The A line is already text at this
                        // point, so its output is unaffected.
                        servicoDetalhe.Segmento = "B";

                        item.Complemento.Controle = controleDetalhe;
                        item.Complemento.Servico = servicoDetalhe;

                        // Widths add up to 240:
                        // 3+4+1+5+1+3+1+14+30+5+15+15+20+8+2+8+15+15+15+15+15+15+15.
                        stSegmento += util.Preencher(item.Complemento.Controle.NrBanco, 3, false, false);
                        stSegmento += util.Preencher(item.Complemento.Controle.Lote, 4, false, false);
                        stSegmento += util.Preencher(item.Complemento.Controle.Registro, 1, false, false);
                        stSegmento += util.Preencher(item.Complemento.Servico.NrRegistro, 5, false, false);
                        stSegmento += util.Preencher(item.Complemento.Servico.Segmento, 1, false, false);
                        stSegmento += util.Preencher(item.Complemento.CNAB, 3, false, true);
                        stSegmento += util.Preencher(item.Complemento.DadosFavorecido.TipoInscricao, 1, false, false);
                        stSegmento += util.Preencher(item.Complemento.DadosFavorecido.NrCpfCnpj, 14, false, false);
                        stSegmento += util.Preencher(item.Complemento.EnderecoFavorecido.Logradouro, 30, false, true);
                        stSegmento += util.Preencher(item.Complemento.EnderecoFavorecido.Numero, 5, false, false);
                        stSegmento += util.Preencher(item.Complemento.EnderecoFavorecido.Complemento, 15, false, true);
                        stSegmento += util.Preencher(item.Complemento.EnderecoFavorecido.Bairro, 15, false, true);
                        stSegmento += util.Preencher(item.Complemento.EnderecoFavorecido.Cidade, 20, false, true);
                        stSegmento += util.Preencher(item.Complemento.EnderecoFavorecido.CEP, 8, false, false);
                        stSegmento += util.Preencher(item.Complemento.EnderecoFavorecido.UF, 2, false, true);
                        stSegmento += util.Preencher(item.Complemento.Pagamento.DataVencimento, 8, false, false);
                        stSegmento += util.Preencher(item.Complemento.Pagamento.ValorDocumento, 15, false, false);
                        stSegmento += util.Preencher(item.Complemento.Pagamento.Abatimento, 15, false, false);
                        stSegmento += util.Preencher(item.Complemento.Pagamento.Desconto, 15, false, false);
                        stSegmento += util.Preencher(item.Complemento.Pagamento.Mora, 15, false, false);
                        stSegmento += util.Preencher(item.Complemento.Pagamento.Multa, 15, false, false);
                        stSegmento += util.Preencher(item.Complemento.CodigoDocumentoFavorecido, 15, false, true);
                        stSegmento += util.Preencher(item.Complemento.CNAB, 15, false, true);

                        linhasSegmento = linhasSegmento + stSegmento + System.Environment.NewLine;
                    }
                    #endregion
                }

                //Incremento contador de linhas detalhe do lote
                NrTotalRegistros = NrTotalRegistros + NrRegistro;

                return linhasSegmento;
            }
            catch (Exception ex)
            {
                // The original exception is kept as InnerException of the rethrown one.
                throw new Exception("Erro durante a inserção da linha do Segmento A.", ex);
            }
        }

        /*
         * Escreve uma string com o padrão 740-J referente ao Segmento J
         */
        public string linhaDetalheSegmentoJ(List<clsListaJ> lstSegmento)
        {
            // Same shared control/service pair as in the A writer. Every J item's Transacao ends
            // up referencing these two objects.
            clsControle controleDetalhe = new clsControle();
            clsServico servicoDetalhe = new clsServico();

            string linhasSegmento = "";
            string stSegmento = "";

            // Restarting at 0 numbers this lot's J lines from 1.
            NrRegistro = 0; ;

            try
            {
                foreach (clsListaJ item in lstSegmento)
                {
                    stSegmento = "";
                    NrRegistro = NrRegistro + 1;

                    controleDetalhe.NrBanco = NrBanco;
                    controleDetalhe.Lote = NrLote;
                    controleDetalhe.Registro = 3;

                    servicoDetalhe.NrRegistro = NrRegistro;
                    servicoDetalhe.TipoMovimento = 0;
                    servicoDetalhe.CodigoMovimento = 0;
                    servicoDetalhe.Segmento = "J";

                    item.Transacao.Controle = controleDetalhe;
                    item.Transacao.Servico = servicoDetalhe;

                    // Widths add up to 240. Positions 182 to 201 hold SeuNumero (6) and CNAB (14),
                    // which carregarRetornoJ reads back as one 20-wide SeuNumero.
                    stSegmento += util.Preencher(item.Transacao.Controle.NrBanco, 3, false, false);
                    stSegmento += util.Preencher(item.Transacao.Controle.Lote, 4, false, false);
                    stSegmento += util.Preencher(item.Transacao.Controle.Registro, 1, false, false);
                    stSegmento += util.Preencher(item.Transacao.Servico.NrRegistro, 5, false, false);
                    stSegmento += util.Preencher(item.Transacao.Servico.Segmento, 1, false, true);
                    stSegmento += util.Preencher(item.Transacao.Servico.TipoMovimento, 1, false, false);
                    stSegmento += util.Preencher(item.Transacao.Servico.CodigoMovimento, 2, false, false);
                    stSegmento += util.Preencher(item.Transacao.NrBancoCodigoBarra, 3, false, false);
                    // CodigoMoeda is written twice: 1-wide here inside the barcode reference, and
                    // again 2-wide near the end of the line.
                    stSegmento += util.Preencher(item.Transacao.CodigoMoeda, 1, false, false);
                    stSegmento += util.Preencher(item.Transacao.DvCodigoBarras, 1, false, false);
                    stSegmento += util.Preencher(item.Transacao.FatorDeVencimento, 4, false, false);
                    stSegmento += util.Preencher(item.Transacao.ValorCodigoBarra, 10, false, false);
                    stSegmento += util.Preencher(item.Transacao.CampoLivreCodigoBarra, 25, false, false);
                    stSegmento += util.Preencher(item.Transacao.NomeCedente, 30, false, true); 
                    stSegmento += util.Preencher(item.Transacao.DataVencimento, 8, false, true); 
                    stSegmento += util.Preencher(item.Transacao.ValorTitulo, 15, false, false);
                    stSegmento += util.Preencher(item.Transacao.Desconto, 15, false, false);
                    stSegmento += util.Preencher(item.Transacao.Acrescimos, 15, false, false);
                    stSegmento += util.Preencher(item.Transacao.DataPagamento, 8, false, true);
                    stSegmento += util.Preencher(item.Transacao.ValorPagamento, 15, false, false);
                    stSegmento += util.Preencher(item.Transacao.Zeros, 15, false, false);
                    stSegmento += util.Preencher(item.Transacao.SeuNumero, 6, false, true);
                    stSegmento += util.Preencher(item.Transacao.CNAB, 14, false, true); //Campo Cnab em branco
                    stSegmento += util.Preencher(item.Transacao.NossoNumero, 9, false, true);
                    stSegmento += util.Preencher(item.Transacao.CNAB, 11, false, true); //Campo Cnab em branco
                    stSegmento += util.Preencher(item.Transacao.CodigoMoeda, 2, false, false);
                    stSegmento += util.Preencher(item.Transacao.CNAB, 6, false, true); //Campo Cnab em branco
                    stSegmento += util.Preencher(item.Transacao.Ocorrencia, 10, false, true);
                    // The J writer appends the newline to each line itself, so the J-52 text can
                    // be joined directly after it.
                    stSegmento += System.Environment.NewLine;

                    // Here the detail count rises per J line, and linhaDetalheSegmentoJ52 adds one
                    // more, so each J item adds two lines to the lot trailer's count. Only the J
                    // line's ValorPagamento enters the paid value.
                    VlTotalPagamentos = VlTotalPagamentos + item.Transacao.ValorPagamento;
                    NrTotalRegistros = NrTotalRegistros + 1;

                    // The J-52 line receives this item and the current sequence number, and it is
                    // appended right after its J line.
                    linhasSegmento = linhasSegmento + stSegmento + linhaDetalheSegmentoJ52(item, NrRegistro);
                }
                return linhasSegmento;
            }
            catch (Exception ex)
            {
                // Only the message text of the caught exception is kept; the exception object
                // itself is not attached.
                throw new Exception("Erro durante a inserção da linha do Segmento J." + ex.Message);
            }
        }

        /*
        * Escreve uma string com o padrão 740-Segmento J-52 referente complemento do Segmento J
        */
        private string linhaDetalheSegmentoJ52(clsListaJ Pagamento, int NumeroRegistro)
        {
            string linhasSegmento = "";
            try
            {
                // The J-52 line gets its own new control and service objects, attached to
                // Pagamento.Complemento. A null Complemento throws here, and the catch below
                // rethrows with the message only.
                clsControle controleDetalhe = new clsControle();
                clsServico servicoDetalhe = new clsServico();

                controleDetalhe.NrBanco = NrBanco;
                controleDetalhe.Lote = NrLote;
                controleDetalhe.Registro = 3;

                servicoDetalhe.NrRegistro = NumeroRegistro;
                servicoDetalhe.TipoMovimento = 0;
                servicoDetalhe.CodigoMovimento = 0;
                servicoDetalhe.Segmento = "J";

                Pagamento.Complemento.Controle = controleDetalhe;
                Pagamento.Complemento.Servico = servicoDetalhe;

                // Widths add up to 240: 3+4+1+5+1+1+2+2+1+15+40+1+15+40+1+15+40+53. The 1-wide
                // CNAB after the segment letter sits where the J line has its movement type.
                linhasSegmento += util.Preencher(Pagamento.Complemento.Controle.NrBanco, 3, false, false);
                linhasSegmento += util.Preencher(Pagamento.Complemento.Controle.Lote, 4, false, false);
                linhasSegmento += util.Preencher(Pagamento.Complemento.Controle.Registro, 1, false, false);
                linhasSegmento += util.Preencher(Pagamento.Complemento.Servico.NrRegistro, 5, false, false);
                linhasSegmento += util.Preencher(Pagamento.Complemento.Servico.Segmento, 1, false, true);
                linhasSegmento += util.Preencher(Pagamento.Complemento.CNAB, 1, false, true);
                linhasSegmento += util.Preencher(Pagamento.Complemento.Servico.CodigoMovimento, 2, false, false);
                linhasSegmento += util.Preencher(Pagamento.Complemento.CodigoRegistroOpcional, 2, false, false);
                linhasSegmento += util.Preencher(Pagamento.Complemento.Sacado.DadosPessoais.TipoInscricao, 1, false, false);
                linhasSegmento += util.Preencher(Pagamento.Complemento.Sacado.DadosPessoais.NrCpfCnpjEntidadeEmpresa, 15, false, false);
                linhasSegmento += util.Preencher(Pagamento.Complemento.Sacado.DadosPessoais.NomeEntidadeEmpresa, 40, false, true);
                linhasSegmento += util.Preencher(Pagamento.Complemento.Cedente.DadosPessoais.TipoInscricao, 1, false, false);
                // Only the payee (Cedente) number switches its two Preencher flags by
                // TipoInscricao. The payer and drawer numbers always pass false, false.
                if (Pagamento.Complemento.Cedente.DadosPessoais.TipoInscricao == 1)
                {
                    linhasSegmento += util.Preencher(Pagamento.Complemento.Cedente.DadosPessoais.NrCpfCnpj, 15, true, true);
                }
                else
                {
                    linhasSegmento += util.Preencher(Pagamento.Complemento.Cedente.DadosPessoais.NrCpfCnpj, 15, false, false);
                }
                linhasSegmento += util.Preencher(Pagamento.Complemento.Cedente.DadosPessoais.Nome, 40, false, true);
                linhasSegmento += util.Preencher(Pagamento.Complemento.Sacador.DadosPessoais.TipoInscricao, 1, false, false);
                linhasSegmento += util.Preencher(Pagamento.Complemento.Sacador.DadosPessoais.NrCpfCnpj, 15, false, false);
                linhasSegmento += util.Preencher(Pagamento.Complemento.Sacador.DadosPessoais.Nome, 40, false, true);
                // The 53-wide CNAB fills the line out to 240 positions.
                linhasSegmento += util.Preencher(Pagamento.Complemento.CNAB, 53, false, true);
                linhasSegmento += System.Environment.NewLine;

                // Counts this line in the running detail total, which linhaTrailerLote turns into
                // the J lot's count.
                NrTotalRegistros = NrTotalRegistros + 1;

                return linhasSegmento;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha do Segmento J-52. " + ex.Message);
            }
        }

        /*
         * Escreve uma string com o padrão 740-N referente ao Segmento N
         */
        private string linhaDetalheSegmentoN(List<ListaN> segmentoList)
        {
            // Same shared control/service pair as in the A and J writers, attached to every N
            // item's Transacao.
            clsControle controleDetalhe = new clsControle();
            clsServico servicoDetalhe = new clsServico();

            string linhasSegmento = string.Empty;
            string stSegmento = string.Empty;

            // Restarting at 0 numbers this lot's N lines from 1.
            NrRegistro = 0;

            try
            {
                foreach (ListaN item in segmentoList)
                {
                    stSegmento = string.Empty;
                    NrRegistro += 1;

                    controleDetalhe.NrBanco = NrBanco;
                    controleDetalhe.Lote = NrLote;
                    controleDetalhe.Registro = 3;

                    // CodigoMovimento is not set here. The 3-wide TipoMovimento field written
                    // below covers the positions that the A and J writers split into 1 + 2.
                    servicoDetalhe.NrRegistro = NrRegistro;
                    servicoDetalhe.TipoMovimento = 0;
                    servicoDetalhe.Segmento = "N";

                    item.Transacao.Controle = controleDetalhe;
                    item.Transacao.Servico = servicoDetalhe;

                    stSegmento += util.Preencher(item.Transacao.Controle.NrBanco, 3, false, false);
                    stSegmento += util.Preencher(item.Transacao.Controle.Lote, 4, false, false);
                    stSegmento += util.Preencher(item.Transacao.Controle.Registro, 1, false, false);
                    stSegmento += util.Preencher(item.Transacao.Servico.NrRegistro, 5, false, false);
                    stSegmento += util.Preencher(item.Transacao.Servico.Segmento, 1, false, true);
                    stSegmento += util.Preencher(item.Transacao.Servico.TipoMovimento, 3, false, false);
                    // At most one tribute block is written. Anexo17 wins when present; otherwise
                    // Anexo16_18, then AnexoC35. Each block's widths add up to 178 (positions 17
                    // to 194), so SeuNumero starts at 195 where carregarRetornoN reads it. If all
                    // three are null, no block is written and the line has 178 fewer positions.
                    if (item.Transacao.Anexo17 == null)
                    {
                        if (item.Transacao.Anexo16_18 != null)
                        {
                            stSegmento += util.Preencher(item.Transacao.Anexo16_18.identificacaoTributo, 2, false, false);
                            stSegmento += util.Preencher(item.Transacao.Anexo16_18.codigoReceita, 4, false, false);
                            stSegmento += util.Preencher(item.Transacao.Anexo16_18.tipoInscricao, 1, false, false);
                            // Dots, slashes and hyphens are removed so a formatted number such as
                            // NN.NNN.NNN/NNNN-NN fits the 14 positions as digits only.
                            stSegmento += util.Preencher(item.Transacao.Anexo16_18.cpfCnpjContribuinte.Replace(".", "").Replace("/", "").Replace("-", ""), 14, false, false);
                            stSegmento += util.Preencher(item.Transacao.Anexo16_18.periodoApuracao, 8, false, false);
                            stSegmento += util.Preencher(item.Transacao.Anexo16_18.numeroReferencia, 17, false, false);
                            stSegmento += util.Preencher(item.Transacao.Anexo16_18.valorPrincipal, 14, false, false);
                            stSegmento += util.Preencher(0, 14, false, false);
                            stSegmento += util.Preencher(0, 14, false, false);
                            stSegmento += util.Preencher(item.Transacao.Anexo16_18.valorTotal, 14, false, false);
                            stSegmento += util.Preencher(item.Transacao.Anexo16_18.dataVencimento, 8, false, false);
                            stSegmento += util.Preencher(item.Transacao.Anexo16_18.dataPagamento, 8, false, false);
                            stSegmento += util.Preencher(" ", 30, true, true);
                            stSegmento += util.Preencher(item.Transacao.Anexo16_18.nomeContribuinte, 30, false, false);

                            // valorPrincipal, not valorTotal, goes into VlTotalPagamentos, so the
                            // lot trailer's value sums principals for these lines.
                            VlTotalPagamentos += item.Transacao.Anexo16_18.valorPrincipal;
                        }
                        else if (item.Transacao.AnexoC35 != null)
                        {
                            // The C35 block adds nothing to VlTotalPagamentos, so its lines raise
                            // the lot trailer's line count but not its value.
                            stSegmento += util.Preencher(item.Transacao.AnexoC35.identificacaoTributo, 2, false, false);
                            stSegmento += util.Preencher(item.Transacao.AnexoC35.codigoReceita, 4, false, false);
                            stSegmento += util.Preencher(item.Transacao.AnexoC35.tipoInscricao, 1, false, false);
                            // Same punctuation stripping as in the Anexo16_18 block, so the 14
                            // positions receive digits only.
                            stSegmento += util.Preencher(item.Transacao.AnexoC35.cpfCnpjContribuinte.Replace(".", "").Replace("/", "").Replace("-", ""), 14, false, false);
                            stSegmento += util.Preencher(item.Transacao.AnexoC35.codigoBarras, 48, false, false);
                            stSegmento += util.Preencher(item.Transacao.AnexoC35.identificadorFGTS, 16, false, false);
                            stSegmento += util.Preencher(item.Transacao.AnexoC35.lacreConectividadeSocial, 9, false, false);
                            stSegmento += util.Preencher(item.Transacao.AnexoC35.digitoLacreConectividadeSocial, 2, false, false);
                            stSegmento += util.Preencher(item.Transacao.AnexoC35.nomeContribuinte, 30, true, true);
                            stSegmento += util.Preencher(item.Transacao.AnexoC35.dataPagamento, 8, false, false);
                            stSegmento += util.Preencher(item.Transacao.AnexoC35.valorPagamento, 14, false, false);
                            stSegmento += util.Preencher(item.Transacao.AnexoC35.complementoregistro, 30, true, true);
                        }
                    }
                    else
                    {
                        // carregarRetornoN treats a returned N line as Anexo17 only when the
                        // 2-wide identificacaoTributo written here reads "01".
                        stSegmento += util.Preencher(item.Transacao.Anexo17.identificacaoTributo, 2, false, false);
                        stSegmento += util.Preencher(item.Transacao.Anexo17.codigoPagamento, 4, false, false);
                        stSegmento += util.Preencher(item.Transacao.Anexo17.mesAnoCompetencia, 6, false, false);
                        stSegmento += util.Preencher(item.Transacao.Anexo17.cnpjContribuinte.Replace(".", "").Replace("/", "").Replace("-", ""), 14, false, false);
                        stSegmento += util.Preencher(item.Transacao.Anexo17.valorInss, 14, false, false);
                        stSegmento += util.Preencher(item.Transacao.Anexo17.ValorOutrasEntidades, 14, false, false);
                        stSegmento += util.Preencher(0, 14, false, false);
                        stSegmento += util.Preencher(item.Transacao.Anexo17.valorArrecadado, 14, false, false);
                        stSegmento += util.Preencher(item.Transacao.Anexo17.dataArrecadacao, 8, false, false);
                        stSegmento += util.Preencher(" ", 8, true, true);
                        stSegmento += util.Preencher(" ", 50, true, true);
                        stSegmento += util.Preencher(item.Transacao.Anexo17.nomeContribuinte, 30, false, false);

                        VlTotalPagamentos += item.Transacao.Anexo17.valorPagamento;
                    }

                    // These trailing fields (20 + 15 + 10) take positions 195 to 239 whichever
                    // tribute block was written.
                    stSegmento += util.Preencher(item.Transacao.SeuNumero, 20, false, false);
                    stSegmento += util.Preencher(item.Transacao.NossoNumero, 15, false, true);
                    stSegmento += util.Preencher(item.Transacao.Ocorrencia, 10, false, true);

                    // One detail line per N item. No J-52 or B style companion line is written in
                    // this lot.
                    NrTotalRegistros += 1;

                    linhasSegmento += stSegmento + System.Environment.NewLine;
                }
                return linhasSegmento;
            }
            catch (Exception ex)
            {
                // Only the message text of the caught exception is kept; the exception object
                // itself is not attached.
                throw new Exception("Erro durante a inserção da linha do Segmento N." + ex.Message);
            }
        }

        /*
        * Escreve uma string com o padrão 740-O referente ao Segmento O
        */
        private string linhaDetalheSegmentoO(List<ListaO> segmentoList)
        {
            clsControle controleDetalhe = new clsControle();
            clsServico servicoDetalhe = new clsServico();

            string linhasSegmento = string.Empty;
            string stSegmento = string.Empty;

            NrRegistro = 0;

            try
            {
                foreach (ListaO item in segmentoList)
                {
                    stSegmento = string.Empty;
                    NrRegistro += 1;

                    controleDetalhe.NrBanco = NrBanco;
                    controleDetalhe.Lote = NrLote;
                    controleDetalhe.Registro = 3;

                    servicoDetalhe.NrRegistro = NrRegistro;
                    servicoDetalhe.TipoMovimento = 0;
                    servicoDetalhe.Segmento = "O";

                    item.Transacao.Controle = controleDetalhe;
                    item.Transacao.Servico = servicoDetalhe;

                    stSegmento += util.Preencher(item.Transacao.Controle.NrBanco, 3, false, false);
                    stSegmento += util.Preencher(item.Transacao.Controle.Lote, 4, false, false);
                    stSegmento += util.Preencher(item.Transacao.Controle.Registro, 1, false, false);
                    stSegmento += util.Preencher(item.Transacao.Servico.NrRegistro, 5, false, false);
                    stSegmento += util.Preencher(item.Transacao.Servico.Segmento, 1, false, true);
                    stSegmento += util.Preencher(item.Transacao.Servico.TipoMovimento, 3, false, false);
                    stSegmento += util.Preencher(item.Transacao.CodigoBarras, 48, false, true);
                    stSegmento += util.Preencher(item.Transacao.NomeConcessionaria, 30, true, true);
                    stSegmento += util.Preencher(item.Transacao.DataVencimento, 8, false, true);
                    stSegmento += util.Preencher(item.Transacao.Moeda, 3, false, false);
                    stSegmento += util.Preencher(0, 15, false, false);
                    stSegmento += util.Preencher(item.Transacao.ValorTitulo, 15, false, false);
                    stSegmento += util.Preencher(item.Transacao.DataPagamento, 8, false, true);
                    stSegmento += util.Preencher(item.Transacao.ValorPago, 15, false, false);
                    stSegmento += util.Preencher(" ", 3, true, true);
                    stSegmento += util.Preencher(item.Transacao.NumeroNotaFiscal, 9, false, false);
                    stSegmento += util.Preencher(" ", 3, true, true);
                    stSegmento += util.Preencher(item.Transacao.SeuNumero, 20, false, false);
                    stSegmento += util.Preencher(" ", 21, true, true);
                    stSegmento += util.Preencher(item.Transacao.NossoNumero, 15, false, true);
                    stSegmento += util.Preencher(item.Transacao.Ocorrencia, 10, false, true);

                    VlTotalPagamentos += item.Transacao.ValorTitulo;
                    NrTotalRegistros += 1;

                    linhasSegmento += stSegmento + System.Environment.NewLine;
                }

                return linhasSegmento;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha do Segmento O." + ex.Message);
            }
        }

        /*
         * Setar os valores do objeto do trailler do lote
         */
        public Layout.TrailerLote.clsTrailerDoLote setTrailerLote(Layout.TrailerLote.clsTrailerDoLote trailer)
        {
            // Fills the passed trailer in place with the cumulative NrTotalRegistros and
            // VlTotalPagamentos. These are the running totals, not the per-lot differences
            // linhaTrailerLote computes, and the snapshot fields are left unchanged.
            trailer.Controle.NrBanco = NrBanco;
            trailer.Controle.Lote = NrLote;
            trailer.Controle.Registro = 5;
            trailer.Controle.CNAB = "";

            trailer.TotalDoLote.QtdRegistros = NrTotalRegistros;
            trailer.TotalDoLote.ValorTotal = VlTotalPagamentos;

            return trailer;
        }

        /*
         * Escreve uma string com o padrão 740 referente ao trailler do Lote
         */
        public string linhaTrailerLote(Layout.TrailerLote.clsTrailerDoLote trailer)
        {
            string retorno = "";
            // Builds new control and total objects. The trailer parameter is neither read nor
            // changed.
            Layout.ControleServico.clsControle controleTrailler = new clsControle();
            Layout.TrailerLote.clsTotalLote totalLote = new Layout.TrailerLote.clsTotalLote();

            controleTrailler.NrBanco = NrBanco;
            controleTrailler.Lote = NrLote;
            controleTrailler.Registro = 5;
            // The lot count is the detail lines since the previous lot trailer plus 2 for this
            // lot's header and trailer. Example: snapshot 4 and NrTotalRegistros 8 give 8 - 4 + 2
            // = 6.
            totalLote.QtdRegistros = NrTotalRegistros - NrRegistrosAntesDoLote + 2;
            totalLote.ValorTotal = VlTotalPagamentos - VlPagamentosAntesDoLote;
            // The snapshot is taken before the line is built, so the next lot counts from here.
            // Calling this twice for one lot makes the second call report 0 + 2 = 2 lines and a
            // value of 0.
            NrRegistrosAntesDoLote = NrTotalRegistros;
            VlPagamentosAntesDoLote = VlTotalPagamentos;

            try
            {
                // Widths add up to 240: 3+4+1+9+6+18+18+6+165+10.
                retorno += util.Preencher(controleTrailler.NrBanco, 3, false, false);
                retorno += util.Preencher(controleTrailler.Lote, 4, false, false);
                retorno += util.Preencher(controleTrailler.Registro, 1, false, false);
                retorno += util.Preencher("", 9, false, true);
                // The count becomes a 6-digit string padded with zeros on the left, so 6 becomes
                // "000006". PadLeft never shortens, so a count above 999999 stays longer than 6.
                retorno += util.Preencher(totalLote.QtdRegistros.ToString().Trim().PadLeft(6, '0'), 6, false , false);
                retorno += util.Preencher(totalLote.ValorTotal, 18, false, false);
                retorno += util.Preencher(0, 18, false, false);
                retorno += util.Preencher(0, 6, false, false);
                retorno += util.Preencher("", 165, false, true);

                // PadRight on an empty string makes the last 10 positions all zeros.
                retorno += util.Preencher(string.Empty.PadRight(10, '0'), 10, false, true);

                return retorno;
            }
            catch (Exception ex)
            {
                // Concatenating ex puts its full ToString text, stack trace included, into the
                // message. No InnerException is set.
                throw new Exception("Erro durante a inserção da linha header do arquivo." + ex);
            }
        }

        /*
         * Preencher Trailer do Arquivo
         */
        public Layout.TrailerArquivo.clsTrailerDoArquivo setTrailerArquivo(Layout.TrailerArquivo.clsTrailerDoArquivo trailer)
        {
            // Fills the passed trailer in place with lot 9999, record type 9 and the counts as
            // they stand. Unlike linhaTrailerArquivo, it does not add header and trailer lines to
            // QtdRegistros.
            trailer.Controle.NrBanco = NrBanco;
            trailer.Controle.Lote = 9999;
            trailer.Controle.Registro = 9;
            trailer.TotalArquivo.QtdLotes = NrTotalLotes;
            trailer.TotalArquivo.QtdRegistros = NrTotalRegistros;
            trailer.TotalArquivo.QtdContasConciliacao = 0;
            trailer.CNAB = "";

            return trailer;
        }

        /*
         * Escreve uma string com o padrão 741 referente ao trailler do Arquivo
         */
        public string linhaTrailerArquivo(Layout.TrailerArquivo.clsTrailerDoArquivo trailer)
        {
            string retorno = "";
            Layout.ControleServico.clsControle controleTrailler = new clsControle();
            Layout.TrailerArquivo.clsTotalArquivo totalTrailler = new Layout.TrailerArquivo.clsTotalArquivo();

            try
            {
                // Lot 9999 and record type 9 are fixed for the file trailer.
                controleTrailler.NrBanco = NrBanco;
                controleTrailler.Lote = 9999;
                controleTrailler.Registro = 9;

                totalTrailler.QtdLotes = NrTotalLotes;
                totalTrailler.QtdRegistros = NrTotalRegistros;
                totalTrailler.QtdContasConciliacao = 0;
                // Replaces the QtdRegistros set just above with two lines per lot (header and
                // trailer), all detail lines, and 2 for the file header and trailer. Example: 3
                // lots and 10 detail lines give 3*2 + 10 + 2 = 18.
                totalTrailler.QtdRegistros = NrTotalLotes * 2 + NrTotalRegistros + 2;

                // Unlike linhaTrailerLote, this writes the computed control and totals back into
                // the passed trailer, so the caller can read them after the call.
                trailer.Controle = controleTrailler;
                trailer.TotalArquivo = totalTrailler;
                trailer.CNAB = "";

                // Widths add up to 240: 3+4+1+9+6+6+6+205.
                retorno += util.Preencher(controleTrailler.NrBanco, 3, false, false);
                retorno += util.Preencher(controleTrailler.Lote, 4, false, false);
                retorno += util.Preencher(controleTrailler.Registro, 1, false, false);
                retorno += util.Preencher("", 9, false, true);
                retorno += util.Preencher(totalTrailler.QtdLotes, 6, false, false);
                retorno += util.Preencher(totalTrailler.QtdRegistros, 6, false, false);
                retorno += util.Preencher(totalTrailler.QtdContasConciliacao, 6, false, false);
                retorno += util.Preencher("", 205, false, true);

                return retorno;
            }
            catch (Exception ex)
            {
                // Concatenating ex puts its full ToString text into the message. No InnerException
                // is set.
                throw new Exception("Erro durante a inserção da linha header do arquivo." + ex);
            }
        }

        /// <summary>
        /// Classifica o arquivo retorno por segmentos
        /// </summary>
        public void lerRetorno(string arquivo)
        {

            // The raw line lists are replaced on every call, so lines from a previous file never
            // mix with this one.
            lstSegmentoA = new List<string>();
            lstSegmentoJ = new List<string>();
            lstSegmentoO = new List<string>();
            lstSegmentoN = new List<string>();
            lstSegmentoZ = new List<string>();

            string TipoSegmento = "";
            List<string> lstSegmentos = new List<string>();
            // Splits only on CR LF and drops empty entries, so blank lines are skipped. A text
            // whose lines end in LF alone stays one entry.
            lstSegmentos = arquivo.Split(new string[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries).ToList();

            foreach (string s in lstSegmentos)
            {
                try
                {
                    // A line shorter than 14 characters makes Substring throw. The catch stops the
                    // whole read at that line, keeps only the message, and leaves the typed lists
                    // as they were.
                    TipoSegmento = s.Substring(13, 1);
                    // Only A, J, O, N and Z lines are routed. Lines with any other letter at index
                    // 13, such as header, trailer and B lines, are not kept.
                    switch (TipoSegmento) // Identificação do Segmento do documento/linha
                    {
                        case "A":
                            lstSegmentoA.Add(s);
                            break;
                        case "J":
                            lstSegmentoJ.Add(s);
                            break;
                        case "O":
                            lstSegmentoO.Add(s);
                            break;
                        case "N":
                            lstSegmentoN.Add(s);
                            break;
                        case "Z":
                            lstSegmentoZ.Add(s);
                            break;
                    }
                }
                catch (Exception ex)
                {
                    throw new Exception("Erro ao carregar o retorno do arquivo bancário. " + ex.Message);
                }
            }

            try
            {
                // A typed list is rebuilt only when this call found lines of that letter. With
                // none, the property keeps what the previous call left, which is null on a new
                // instance.
                if (lstSegmentoA.Count > 0)
                {
                    listaSegmentoA = null;
                    listaSegmentoA = carregarRetornoA(lstSegmentoA);
                }
                if (lstSegmentoJ.Count > 0)
                {
                    listaSegmentoJ = null;
                    listaSegmentoJ = carregarRetornoJ(lstSegmentoJ);
                }
                if (lstSegmentoO.Count > 0)
                {
                    listaSegmentoO = null;
                    listaSegmentoO = carregarRetornoO(lstSegmentoO);
                }
                if (lstSegmentoN.Count > 0)
                {
                    listaSegmentoN = null;
                    listaSegmentoN = carregarRetornoN(lstSegmentoN);
                }
                if (lstSegmentoZ.Count > 0)
                {
                    listaSegmentoZ = null;
                    listaSegmentoZ = carregarRetornoZ(lstSegmentoZ);
                }
            }
            catch (Exception ex)
            {
                // A parse error in one loader stops the loaders after it. Typed lists already
                // assigned in this call keep their new values, and the loader's exception is the
                // InnerException.
                throw new Exception("Erro: ", ex);
            }
        }
        /// <summary>
        /// Faz a leitura das linhas do tipo A do arquivo de retorno.
        /// </summary>
        public List<clsSegmentoA> carregarRetornoA(List<string> retorno)
        {
            // Each line becomes one clsSegmentoA built from new objects. Offsets are 0-based
            // positions in the line. A Substring past the end, or Convert.ToInt32 on non-digits,
            // throws and discards the whole list.
            List<clsSegmentoA> dadosRetorno = new List<clsSegmentoA>();

            try
            {
                foreach (string s in retorno)
                {
                    clsControle classControle = new clsControle();
                    clsServico classServico = new clsServico();
                    clsEntidade classEntidade = new clsEntidade();
                    ContaBancaria.clsConta classConta = new ContaBancaria.clsConta();
                    clsCredito classCredito = new clsCredito();

                    #region CONTROLE
                    classControle.NrBanco = s.Substring(0, 3);                    // Nº do Banco na Câmera de Compensação. Fixo 104
                    classControle.Lote = Convert.ToInt32(s.Substring(3, 4));                    // Identificação do lote de serviço
                    classControle.Registro = Convert.ToInt32(s.Substring(7, 1));                    // Registro do detalhe fixo 3
                    #endregion
                    #region SERVICO
                    classServico.NrRegistro = Convert.ToInt32(s.Substring(8, 5));                    // Nº Seq no Lote
                    classServico.Segmento = s.Substring(13, 1);                    // Segmento fixo 'A'
                    classServico.TipoMovimento = Convert.ToInt32(s.Substring(14, 1));                    // Tipo de Movimento
                    classServico.CodigoMovimento = Convert.ToInt32(s.Substring(15, 2));                    // Código de Movimento a ser comunicado ao favorecido
                    #endregion
                    #region CONTA
                    classConta.CamaraCentralizadora = Convert.ToInt32(s.Substring(17, 3));// Câmara Centralizadora
                    classConta.NrBanco = s.Substring(20, 3);                    // Código (Número) do Banco do Favorecido
                    classConta.NrAgencia = s.Substring(24, 4);                    // Agência onde seu favorecido mantém conta corrente
                    classConta.NrConta = Convert.ToInt32(s.Substring(35, 6));                    // Nº da conta corrente do favorecido
                    classConta.DVConta = s.Substring(42, 1);
                    classConta.DVAgConta = s.Substring(42, 1);
                    #endregion
                    #region ENTIDADE
                    classEntidade.Nome = s.Substring(43, 30);                    // Nome do Favorecido
                    #endregion
                    #region CREDITO
                    // The 20 positions from 73 are the SeuNumero, CNAB and 1-wide flag written by
                    // linhaDetalheSegmentoA. Whitespace is removed at both ends.
                    classCredito.SeuNumero = s.Substring(73, 20).TrimStart().TrimEnd();// Seu número do documento
                    classCredito.DataPagamento = util.convertToDate(s.Substring(93, 8), true); // Data de Pagamento
                    classCredito.TipoMoeda = s.Substring(101, 3);  // Tipo de Moeda
                    classCredito.ValorPagamento = util.convertToDouble(s.Substring(119, 15));// Valor do Pagamento
                    classCredito.NossoNumero = s.Substring(134, 15); // Nosso Número
                    classCredito.DataRealPagamento = util.convertToDate(s.Substring(154, 8), true); // Data real do Pagamento
                    classCredito.ValorRealPagamento = util.convertToDouble(s.Substring(162, 15));// Valor real do Pagamento
                    #endregion
                    classConta.HistoricoCC = s.Substring(177, 18);                    // Caso seja ligado a conta corrente, informar o Valor do Pagamento
                    // Kept as raw 6-character text; it is not parsed as a number.
                    string NrDocumentoRetorno = s.Substring(197, 6);                   // Nº do Documento atribuído pelo Banco para o favorecido que efetuou a consulta no BACEN
                    classEntidade.NrCpfCnpj = util.convertToCpfCnpj(s.Substring(203, 14));             // Nº do CPF do favorecido que efetuou a consulta
                    string CodigoFinalidadeDOC = s.Substring(217, 2);                   // Finalidade do DOC/D1C
                    string CodigoFinalidadeTED = s.Substring(219, 5);                   // Finalidade do TED
                    string Aviso = s.Substring(229, 1);                    // Destinado a Received Ack (Transferências Eletrônicas)
                    // The 10-character field is trimmed and looked up as one code, so only a
                    // single two-character code maps to its message. "BD" gives the uppercased
                    // success text, while "BDAH" falls to the default text.
                    string Ocorrencia = setOcorrencia(s.Substring(230, 10).TrimStart().Trim().TrimEnd()); //Ocorrências para troca de informações

                    #region ADD NENW RECORD
                    dadosRetorno.Add(new clsSegmentoA
                    {
                        Controle = classControle,
                        Servico = classServico,
                        Favorecido = classEntidade,
                        ContaFavorecido = classConta,
                        Credito = classCredito,
                        NrDocumentoRetorno = NrDocumentoRetorno,
                        CodigoFinalidadeDOC = CodigoFinalidadeDOC,
                        CodigoFinalidadeTED = CodigoFinalidadeTED,
                        Aviso = Aviso,
                        Ocorrencia = Ocorrencia
                    });
                    #endregion
                }
                return dadosRetorno;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento A.", ex);
            }
        }

        /// <summary>
        /// Faz a leitura das linhas do tipo J do arquivo de retorno.
        /// </summary>
        public List<clsSegmentoJ> carregarRetornoJ(List<string> retorno)
        {
            // Same fixed-offset parsing as the A loader. Any bad line throws and discards the
            // whole J list.
            List<clsSegmentoJ> dadosRetorno = new List<clsSegmentoJ>();

            try
            {
                foreach (string s in retorno)
                {
                    clsControle classControle = new clsControle();
                    clsServico classServico = new clsServico();
                    clsSegmentoJ classSegmentoJ = new clsSegmentoJ();

                    #region CONTROLE
                    classControle.NrBanco = s.Substring(0, 3);                    //Nº do Banco na Câmera de Compensação. Fixo 104
                    classControle.Lote = Convert.ToInt32(s.Substring(3, 4));   //Identificação do lote de serviço
                    classControle.Registro = Convert.ToInt32(s.Substring(7, 1));   //Registro do detalhe fixo 3
                    #endregion
                    #region SERVICO
                    classServico.NrRegistro = Convert.ToInt32(s.Substring(8, 5));   //Nº Seq no Lote
                    classServico.Segmento = s.Substring(13, 1);                    //Segmento fixo 'J'
                    classServico.TipoMovimento = Convert.ToInt32(s.Substring(14, 1));   //Tipo de Movimento
                    classServico.CodigoMovimento = Convert.ToInt32(s.Substring(15, 2));   //Código de Movimento a ser comunicado ao favorecido
                    #endregion
                    #region SEGMENTO J
                    classSegmentoJ.NrBancoCodigoBarra = s.Substring(17, 3);                    //Nº do Banco inserido na Referência do Código de Barras
                    // A non-digit here makes Convert.ToInt32 throw, which ends the J parse.
                    classSegmentoJ.CodigoMoeda = Convert.ToInt32(s.Substring(20, 1));   //Código da Moeda inserido na Referência do Código de Barras
                    classSegmentoJ.DvCodigoBarras = s.Substring(21, 1);                    //Dv - dig. verificador geral do Código de Barras
                    classSegmentoJ.FatorDeVencimento = s.Substring(22, 4);                    //Fator de Vencimento - data de vencimento em forma numérica - inserida na Referência do Código de Barras

                    // The 10-character value in the barcode reference is kept as text, not
                    // converted to a number.
                    classSegmentoJ.ValorCodigoBarra = s.Substring(26, 10); //Valor do Título inserido na Referência do Cód. de Barras

                    classSegmentoJ.NomeFavorecido = s.Substring(61, 30);                    // Nome do favorecido
                    classSegmentoJ.DataDeVencimento = util.convertToDate(s.Substring(91, 8), true).ToString(); //Data de vencimento na base (igual a data de vencimento do Código de Barras)
                    classSegmentoJ.ValorTitulo = util.convertToDouble(s.Substring(99, 15)); // Valor do Título
                    classSegmentoJ.Desconto = util.convertToDouble(s.Substring(114, 15)); // Desconto/Abatimento na Base
                    classSegmentoJ.Acrescimos = util.convertToDouble(s.Substring(129, 15)); // Mora/Multa na Base
                    classSegmentoJ.DataPagamento = util.convertToDate(s.Substring(144, 8), true).ToString(); //Data efetiva do pagamento
                    classSegmentoJ.ValorPagamento = util.convertToDouble(s.Substring(152, 15)); // Valor efetivado no pagamento
                    // SeuNumero keeps its padding here. Unlike the A loader, this one does not
                    // trim it.
                    classSegmentoJ.SeuNumero = s.Substring(182, 20);                    // Seu Número do Documento/Título
                    classSegmentoJ.NossoNumero = s.Substring(215, 15);                    // Nosso Número do Documento/Título
                    // Same single-code lookup as in the A loader.
                    classSegmentoJ.Ocorrencia = setOcorrencia(s.Substring(230, 10).TrimStart().Trim().TrimEnd()); //Ocorrências para troca de informações
                    classSegmentoJ.Controle = classControle; 
                    classSegmentoJ.Servico = classServico; 
                    #endregion
                    #region ADD NENW RECORD
                    dadosRetorno.Add(classSegmentoJ);
                    #endregion
                }
                return dadosRetorno;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento J.", ex);
            }
        }

        /// <summary>
        /// Faz a leitura das linhas do tipo O do arquivo de retorno.
        /// </summary>
        public List<SegmentoO> carregarRetornoO(List<string> retorno)
        {
            // Same fixed-offset parsing as the other loaders. Positions match the 240-position O
            // layout, and any bad line discards the whole list.
            List<SegmentoO> dadosRetorno = new List<SegmentoO>();

            try
            {
                foreach (string s in retorno)
                {
                    clsControle classControle = new clsControle();
                    clsServico classServico = new clsServico();
                    SegmentoO classSegmentoO = new SegmentoO();

                    #region CONTROLE
                    classControle.NrBanco = s.Substring(0, 3);                    //Nº do Banco na Câmera de Compensação. Fixo 104
                    classControle.Lote = Convert.ToInt32(s.Substring(3, 4));   //Identificação do lote de serviço
                    classControle.Registro = Convert.ToInt32(s.Substring(7, 1));   //Registro do detalhe fixo 3
                    #endregion
                    #region SERVICO
                    classServico.NrRegistro = Convert.ToInt32(s.Substring(8, 5));   //Nº Seq no Lote
                    classServico.Segmento = s.Substring(13, 1);                    //Segmento fixo 'O'
                    classServico.TipoMovimento = Convert.ToInt32(s.Substring(14, 1));   //Tipo de Movimento
                    classServico.CodigoMovimento = Convert.ToInt32(s.Substring(15, 2));   //Código de Movimento a ser comunicado ao favorecido
                    #endregion
                    #region SEGMENTO O
                    classSegmentoO.CodigoBarras = s.Substring(17, 48);                    //Código de barras
                    classSegmentoO.NomeConcessionaria = s.Substring(65, 30);                    // Nome da concessionária/órgão arrecadador
                    classSegmentoO.DataVencimento = util.convertToDate(s.Substring(95, 8), true).ToString(); //Data de vencimento na base (igual a data de vencimento do Código de Barras)
                    // ValorTitulo is read from 121, which skips the 3-wide currency and the
                    // 15-wide field before it.
                    classSegmentoO.ValorTitulo = util.convertToDouble(s.Substring(121, 15)); // Valor Total informado na representação numérica
                    classSegmentoO.DataPagamento = util.convertToDate(s.Substring(136, 8), true).ToString(); //Data efetiva do pagamento
                    classSegmentoO.ValorPago = util.convertToDouble(s.Substring(144, 15)); // Valor efetivado no pagamento
                    // Note number and SeuNumero are kept as raw padded text.
                    classSegmentoO.NumeroNotaFiscal = s.Substring(162, 9);                    // Número da Nota Fiscal referente ao pagamento
                    classSegmentoO.SeuNumero = s.Substring(174, 20);                    // Campo Informado pelo cliente no momento do Pag.
                    classSegmentoO.NossoNumero = s.Substring(215, 15); // Número concessionário para este pagamento

                    classSegmentoO.Ocorrencia = setOcorrencia(s.Substring(230, 10).TrimStart().Trim().TrimEnd()); // Ocorrências para troca de informações
                    classSegmentoO.Controle = classControle; 
                    classSegmentoO.Servico = classServico;
                    #endregion
                    #region ADD NENW RECORD
                    dadosRetorno.Add(classSegmentoO);
                    #endregion
                }
                return dadosRetorno;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento O.", ex);
            }
        }

        /// <summary>
        /// Faz a leitura das linhas do tipo N do arquivo de retorno.
        /// </summary>
        public List<SegmentoN> carregarRetornoN(List<string> retorno)
        {
            List<SegmentoN> dadosRetorno = new List<SegmentoN>();

            try
            {
                foreach (string s in retorno)
                {
                    clsControle classControle = new clsControle();
                    clsServico classServico = new clsServico();
                    SegmentoN classSegmentoN = new SegmentoN();

                    #region CONTROLE
                    classControle.NrBanco = s.Substring(0, 3);                    //Nº do Banco na Câmera de Compensação. Fixo 104
                    classControle.Lote = Convert.ToInt32(s.Substring(3, 4));   //Identificação do lote de serviço
                    classControle.Registro = Convert.ToInt32(s.Substring(7, 1));   //Registro do detalhe fixo 3
                    #endregion
                    #region SERVICO
                    classServico.NrRegistro = Convert.ToInt32(s.Substring(8, 5));   //Nº Seq no Lote
                    classServico.Segmento = s.Substring(13, 1);                    //Segmento fixo 'N'
                    classServico.TipoMovimento = Convert.ToInt32(s.Substring(14, 1));   //Tipo de Movimento
                    classServico.CodigoMovimento = Convert.ToInt32(s.Substring(15, 2));   //Código de Movimento a ser comunicado ao favorecido
                    #endregion
                    #region SEGMENTO N
                    // A "01" at positions 17-18 selects Anexo17 and nulls Anexo16_18. Any other
                    // value, C35 lines included, is parsed as Anexo16_18 and Anexo17 is nulled.
                    // The chosen object must already be non-null on a new SegmentoN, because its
                    // fields are set directly.
                    if (s.Substring(17, 2) == "01") // Valor informado identifica o anexo C17
                    {
                        classSegmentoN.Anexo16_18 = null;// Passar ANEXO (16,18) NULL para não conflitar no arquivo retorno.

                        // mesAnoCompetencia is kept as the 6 raw characters from position 23.
                        classSegmentoN.Anexo17.mesAnoCompetencia = s.Substring(23, 6); // MM/AAAA da DataInicial do Anexo 17
                        // The 14-character slice has the comma inserted before its last two
                        // digits. For example, "00000000012345" becomes "000000000123,45".
                        classSegmentoN.Anexo17.valorPagamento = util.convertToDouble(s.Substring(85, 14).Insert(12, ",")); // Valor do Pagamento do Anexo 17
                        classSegmentoN.Anexo17.dataArrecadacao = util.convertToDate(s.Substring(99, 8), true).ToString(); // Data da Arrecada DDA DDMMAAAA do Anexo 17
                        classSegmentoN.Anexo17.nomeContribuinte = s.Substring(165, 30); // Nome do Contribuinte do Anexo 17
                        classSegmentoN.Anexo17.cnpjContribuinte = s.Substring(29, 14); // CNPJ do Contribuinte do Anexo 17
                    }
                    else //Linhas do DDA do tipo Anexo 16 e 18 (TIPO 03 e 08)
                    {
                        classSegmentoN.Anexo17 = null; // Passar ANEXO 17 em NULL para não conflitar no arquivo retorno.

                        classSegmentoN.Anexo16_18.codigoReceita = s.Substring(19, 4); // Código da Receita do Anexo 16
                        // Same comma insertion as the Anexo17 value, applied to positions 63-76.
                        classSegmentoN.Anexo16_18.valorPrincipal = util.convertToDouble(s.Substring(63, 14).Insert(12, ",")); // Valor Principal do Anexo 16
                        classSegmentoN.Anexo16_18.dataPagamento = util.convertToDate(s.Substring(127, 8), true).ToString(); // Data do Pagamento do Anexo 16
                        classSegmentoN.Anexo16_18.dataVencimento = util.convertToDate(s.Substring(119, 8), true).ToString(); // Data limite para pagamento do Anexo 16
                        classSegmentoN.Anexo16_18.nomeContribuinte = s.Substring(165, 30); // Nome do Contribuinte do Anexo 16 e 18
                        // Reads 14 positions from 24, where the writer puts the digits-only
                        // number, so no punctuation is expected back.
                        classSegmentoN.Anexo16_18.cpfCnpjContribuinte = s.Substring(24, 14); // CNPJ do Contribuinte do Anexo 16 e 18
                    }

                    // SeuNumero and NossoNumero sit at the same positions in both branches,
                    // because every written tribute block ends at 194.
                    classSegmentoN.SeuNumero = s.Substring(195, 20); // Seu Número do Documento/Título
                    classSegmentoN.NossoNumero = s.Substring(215, 15); // Número concessionário para este pagamento

                    // Same single-code lookup as in the other loaders.
                    classSegmentoN.Ocorrencia = setOcorrencia(s.Substring(230, 10).TrimStart().Trim().TrimEnd()); //Ocorrências para troca de informações
                    classSegmentoN.Controle = classControle; 
                    classSegmentoN.Servico = classServico;
                    #endregion
                    #region ADD NENW RECORD
                    dadosRetorno.Add(classSegmentoN);
                    #endregion
                }
                return dadosRetorno;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento N.", ex);
            }
        }

        /// <summary>
        /// Faz a leitura das linhas do tipo Z do arquivo de retorno.
        /// </summary>
        public List<SegmentoZ> carregarRetornoZ(List<string> retorno)
        {
            // Z lines carry no movement fields here. Only control, sequence, segment letter,
            // authentication and occurrence are read.
            List<SegmentoZ> dadosRetorno = new List<SegmentoZ>();

            try
            {
                foreach (string s in retorno)
                {
                    clsControle classControle = new clsControle();
                    clsServico classServico = new clsServico();
                    SegmentoZ classSegmentoZ = new SegmentoZ();

                    #region CONTROLE
                    classControle.NrBanco = s.Substring(0, 3);                    //Nº do Banco na Câmera de Compensação. Fixo 104
                    classControle.Lote = Convert.ToInt32(s.Substring(3, 4));   //Identificação do lote de serviço
                    classControle.Registro = Convert.ToInt32(s.Substring(7, 1));   //Registro do detalhe fixo 3
                    #endregion
                    #region SERVICO
                    classServico.NrRegistro = Convert.ToInt32(s.Substring(8, 5));   //Nº Seq no Lote
                    classServico.Segmento = s.Substring(14, 1);                    //Segmento fixo 'Z'
                    #endregion
                    // Autenticacao keeps 64 characters from position 15, untrimmed.
                    classSegmentoZ.Autenticacao = s.Substring(15, 64);                    // Autenticação

                    // The whole 136-character tail from 104 is trimmed and passed to
                    // setOcorrencia. Only a tail holding exactly one known two-character code maps
                    // to a message; anything else comes back as the default text.
                    classSegmentoZ.Ocorrencia = setOcorrencia(s.Substring(104, 136).TrimStart().Trim().TrimEnd()); //Ocorrências para troca de informações
                    classSegmentoZ.Controle = classControle; 
                    classSegmentoZ.Servico = classServico;
                    #region ADD NENW RECORD
                    dadosRetorno.Add(classSegmentoZ);
                    #endregion
                }
                return dadosRetorno;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento Z.", ex);
            }
        }

        /// <summary>
        /// Seta a mensagem de ocorrencia de acordo com o código da ocorrência retornada pelo CEF
        /// </summary>
        /// <param name="codigoOcorrencia">Código da Ocorrência de retorno</param>
        public string setOcorrencia(string codigoOcorrencia)
        {
            string ocorrencia = "";
            // Matching is exact and case-sensitive. Every caller in this class trims the code
            // first, so surrounding spaces do not break a match.
            switch (codigoOcorrencia)
            {
                case "00":
                    ocorrencia = "Crédito ou Débito Efetivado -> Este código indica que o pagamento foi confirmado";
                    break;
                case "01":
                    ocorrencia = "Insuficiência de Fundos - Débito não efetuado";
                    break;
                case "02":
                    ocorrencia = "Crédito ou Débito Cancelado pelo Pagador/Credor";
                    break;
                case "03":
                    ocorrencia = "Débito Autorizado pela Agência - Efetuado";
                    break;
                case "HA":
                    ocorrencia = "Lote não aceito";
                    break;
                case "HB":
                    ocorrencia = "Inscrição da Empresa Inválida para o Contrato";
                    break;
                case "HC":
                    ocorrencia = "Convênio com a Empresa Inexistente/Inválido para o Contrato";
                    break;
                case "HD":
                    ocorrencia = "Agência/Conta Corrente da Empresa Inexistente/Inválido para o Contrato";
                    break;
                case "HE":
                    ocorrencia = "Tipo de Serviço Inválido para o Contrato";
                    break;
                case "HF":
                    ocorrencia = "Conta Corrente da Empresa com Saldo Insuficiente";
                    break;
                case "HG":
                    ocorrencia = "Lote de Serviço fora de Sequência";
                    break;
                case "HH":
                    ocorrencia = "Lote de serviço inválido";
                    break;
                case "HI":
                    ocorrencia = "Número da remessa inválido";
                    break;
                case "HJ":
                    ocorrencia = "Arquivo sem HEADER";
                    break;
                case "HK":
                    ocorrencia = "Código remessa/retorno inválido";
                    break;
                case "HL":
                    ocorrencia = "Versão de layout inválida";
                    break;
                case "HM":
                    ocorrencia = "Versão do arquivo inválido";
                    break;
                case "HV":
                    ocorrencia = "Quantidade de parcela inválida";
                    break;
                case "AA":
                    ocorrencia = "Controle inválido";
                    break;
                case "AB":
                    ocorrencia = "Tipo de operação inválido";
                    break;
                case "AC":
                    ocorrencia = "Tipo de serviço inválido";
                    break;
                case "AD":
                    ocorrencia = "Forma de Lançamento inválida";
                    break;
                case "AE":
                    ocorrencia = "Tipo/Número de inscrição inválido";
                    break;
                case "AF":
                    ocorrencia = "Código de convênio inválido";
                    break;
                case "AG":
                    ocorrencia = "Agência/Conta corrente/DV inválido";
                    break;
                case "AH":
                    ocorrencia = "Número sequencial do registro no lote inválido";
                    break;
                case "AI":
                    ocorrencia = "Código de segmento de detalhe inválido";
                    break;
                case "AJ":
                    ocorrencia = "Tipo de movimento inválido";
                    break;
                case "AK":
                    ocorrencia = "Código da câmara de compensação do banco favorecido/depositário inválido";
                    break;
                case "AL":
                    ocorrencia = "Código do banco favorecido ou depositário inválido";
                    break;
                case "AM":
                    ocorrencia = "Agência mantenedora da conta corrente do favorecido inválida";
                    break;
                case "AN":
                    ocorrencia = "Conta Corrente / DV do favorecido inválido";
                    break;
                case "AO":
                    ocorrencia = "Nome do favorecido não informado";
                    break;
                case "AP":
                    ocorrencia = "Data de lançamento inválido";
                    break;
                case "AQ":
                    ocorrencia = "Tipo/quantidade de moeda inválida";
                    break;
                case "AR":
                    ocorrencia = "Valor do lançamento inválido";
                    break;
                case "AS":
                    ocorrencia = "Aviso ao favorecido - identificação inválida";
                    break;
                case "AT":
                    ocorrencia = "Tipo/número de inscrição do favorecido inválido";
                    break;
                case "AU":
                    ocorrencia = "Logradouro do favorecido não informado";
                    break;
                case "AV":
                    ocorrencia = "Número do local do favorecido não informado";
                    break;
                case "AW":
                    ocorrencia = "Cidade do favorecido não informada";
                    break;
                case "AX":
                    ocorrencia = "CEP/complemento do favorecido inválido";
                    break;
                case "AY":
                    ocorrencia = "Sigla do Estado do Favorecido Inválido";
                    break;
                case "AZ":
                    ocorrencia = "Código/nome do banco depositário inválido";
                    break;
                case "BA":
                    ocorrencia = "Código/nome da agência depositária não informado";
                    break;
                case "BB":
                    ocorrencia = "Seu número inválido";
                    break;
                case "BC":
                    ocorrencia = "Nosso número inválido";
                    break;
                case "BD":
                    ocorrencia = "Inclusão efetuada com sucesso";
                    break;
                case "BE":
                    ocorrencia = "Alteração efetuada com sucesso";
                    break;
                case "BF":
                    ocorrencia = "Exclusão efetuada com sucesso";
                    break;
                case "BG":
                    ocorrencia = "Agência/conta impedida legalmente";
                    break;
                case "BL":
                    ocorrencia = "Valor da parcela inválido";
                    break;
                case "BV":
                    ocorrencia = "Tipo boleto não admite juros/multa/desc/abatimento";
                    break;
                case "BX":
                    ocorrencia = "Data limite para pagamento inválido";
                    break;
                case "BY":
                    ocorrencia = "Validação do título indisponível";
                    break;
                case "BZ":
                    ocorrencia = "Inclusão efetuada sem validação do título";
                    break;
                case "CA":
                    ocorrencia = "Código de barras - código do banco inválido";
                    break;
                case "CB":
                    ocorrencia = "Código de barras - código da moeda inválida";
                    break;
                case "CC":
                    ocorrencia = "Código de barras - dígito verificador geral inválido";
                    break;
                case "CD":
                    ocorrencia = "Código de barras - valor do título inválido";
                    break;
                case "CE":
                    ocorrencia = "Código de barras - campo livre";
                    break;
                case "CF":
                    ocorrencia = "Valor do documento inválido";
                    break;
                case "CG":
                    ocorrencia = "Valor do abatimento inválido";
                    break;
                case "CH":
                    ocorrencia = "Valor do desconto inválido";
                    break;
                case "CI":
                    ocorrencia = "Valor de mora inválido";
                    break;
                case "CJ":
                    ocorrencia = "Valor da multa inválido";
                    break;
                case "CK":
                    ocorrencia = "Valor do IR inválido";
                    break;
                case "CL":
                    ocorrencia = "Valor do ISS inválido";
                    break;
                case "CM":
                    ocorrencia = "Valor do IOF inválido";
                    break;
                case "CN":
                    ocorrencia = "Valor de outras deduções inválido";
                    break;
                case "CO":
                    ocorrencia = "Valor de outros acréscimos inválido";
                    break;
                case "CP":
                    ocorrencia = "Valor do INSS inválido";
                    break;
                case "CQ":
                    ocorrencia = "Código de barras inválido";
                    break;
                case "DA":
                    ocorrencia = "Beneficiário não cadastrado";
                    break;
                case "DB":
                    ocorrencia = "Situação do beneficiário não permite pagamento";
                    break;
                case "TA":
                    ocorrencia = "Lote não aceito - totais de lote com diferença";
                    break;
                case "TB":
                    ocorrencia = "Lote sem trailler";
                    break;
                case "TC":
                    ocorrencia = "Lote de Arquivo sem trailler";
                    break;
                case "YA":
                    ocorrencia = "Título não encontrado";
                    break;
                case "YB":
                    ocorrencia = "Identificador registro opcional inválido";
                    break;
                case "YC":
                    ocorrencia = "Código padrão inválido";
                    break;
                case "YD":
                    ocorrencia = "Código de ocorrência inválido";
                    break;
                case "YE":
                    ocorrencia = "Complemento de ocorrência inválido";
                    break;
                case "YF":
                    ocorrencia = "Alegação já informada";
                    break;
                case "ZA":
                    ocorrencia = "Agência/conta do favorecido substituída -> As ocorrências iniciadas com 'ZA' têm caráter informativo para o cliente";
                    break;
                case "ZE":
                    ocorrencia = "Título bloqueado na base";
                    break;
                case "ZJ":
                    ocorrencia = "Limite de pagamentos parciais excedidos";
                    break;
                case "ZK":
                    ocorrencia = "Pagamento Rejeitado - Boleto Já Liquidado";
                    break;
                case "ZY":
                    ocorrencia = "Pagamento Rejeitado - Beneficiário Divergente";
                    break;
                // An unknown code is echoed back with a fixed suffix, so "XX" gives "XX -
                // OCORRÊNCIA NÃO CADASTRADA." after the uppercase step below.
                default:
                    ocorrencia = codigoOcorrencia + " - Ocorrência não cadastrada.";
                    break;
            }

            // ToUpper uses the current culture, so accented letters are uppercased too; "inválido"
            // becomes "INVÁLIDO".
            return ocorrencia.ToUpper();
        }
    }
}
