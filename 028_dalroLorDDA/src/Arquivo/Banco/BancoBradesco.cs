/*
 * Builds fixed-width payment files from header, transaction and trailer objects, and parses
 * returned files into typed segment objects. Output runs header line, one detail line per
 * transaction, then the file trailer. Each line is made by concatenating util.Preencher fields
 * whose widths add up to 500. The three line builders share the counters NrRegistro and
 * VlTotalPagamentos, so they must run in that order on one instance. Reading has two paths:
 * LerRetorno(arquivo) sorts lines by the letter at column 13 into A, J, J52, N and O groups and
 * fills the typed list properties, while LerRetorno(arquivo, conexao) keeps lines starting with
 * "1" and looks each one up through TitulosAPagarParcelas and TitulosAPagar.
 */
using dalroLor_DDA.ContaBancaria;
using dalroLor_DDA.DDA.ServicosBancarios.PagFor;
using dalroLor_DDA.DDA.ServicosBancarios.Segmento_N;
using dalroLor_DDA.DDA.ServicosBancarios.Segmento_O;
using dalroLor_DDA.Entidade;
using dalroLor_DDA.Layout.ControleServico;
using dalroLor_DDA.Layout.HeaderArquivo;
using dalroLor_DDA.Layout.HeaderLote;
using dalroLor_DDA.Layout.TrailerArquivo;
using dalroLor_DDA.Layout.TrailerLote;
using dalroLor_DDA.ServicosBancarios.Segmento_A;
using dalroLor_DDA.ServicosBancarios.Segmento_J;
using dalroLor_DDA.ServicosBancarios.Segmento_J52;
using dalroLor_DDA.Utilidades;
using Mivorio.Empresarial.Dominio.Entidades;
using Mivorio.Empresarial.Servico;
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace dalroLor_DDA.Arquivo.Banco
{
    /// <summary>
    /// Generation counters, totals and parsed results all live in instance fields that no method
    /// here resets, so values carry over from one call to the next on the same instance.
    /// </summary>
    public class BancoBradesco
    {
        #region Nr. Banco Bradesco

        // Nr. Banco
        protected const string NrBanco = "237";
        #endregion

        #region Propriedades

        private List<string> _listaSegmentoA;

        public List<string> ListaSegmentoA
        {
            get { return _listaSegmentoA; }
            set { _listaSegmentoA = value; }
        }

        private List<string> _listaSegmentoJ;

        public List<string> ListaSegmentoJ
        {
            get { return _listaSegmentoJ; }
            set { _listaSegmentoJ = value; }
        }

        private List<string> _listaSegmentoO;

        public List<string> ListaSegmentoO
        {
            get { return _listaSegmentoO; }
            set { _listaSegmentoO = value; }
        }

        private List<string> _listaSegmentoN;

        public List<string> ListaSegmentoN
        {
            get { return _listaSegmentoN; }
            set { _listaSegmentoN = value; }
        }

        /// <summary>
        /// Typed results of LerRetorno(arquivo), one list per segment kind; that method is the only
        /// code here that assigns them.
        /// </summary>
        private List<clsSegmentoA> _listaSegmentoAClasse;

        public List<clsSegmentoA> ListaSegmentoAClasse
        {
            get { return _listaSegmentoAClasse; }
            set { _listaSegmentoAClasse = value; }
        }

        private List<clsSegmentoJ> _listaSegmentoJClasse;

        public List<clsSegmentoJ> ListaSegmentoJClasse
        {
            get { return _listaSegmentoJClasse; }
            set { _listaSegmentoJClasse = value; }
        }

        private List<clsSegmentoJ52> _listaSegmentoJ52Classe;

        public List<clsSegmentoJ52> ListaSegmentoJ52Classe
        {
            get { return _listaSegmentoJ52Classe; }
            set { _listaSegmentoJ52Classe = value; }
        }

        private List<SegmentoN> _listaSegmentoNClasse;

        public List<SegmentoN> ListaSegmentoNClasse
        {
            get { return _listaSegmentoNClasse; }
            set { _listaSegmentoNClasse = value; }
        }

        private List<SegmentoO> _listaSegmentoOClasse;

        public List<SegmentoO> ListaSegmentoOClasse
        {
            get { return _listaSegmentoOClasse; }
            set { _listaSegmentoOClasse = value; }
        }
        #endregion

        #region Variáveis

        // Instancias de alguns objetos para o processamento da remessa
        protected clsUtils util = new clsUtils();
        /// <summary>
        /// Header parts taken from the clsHeaderDoArquivo given to linhaHeaderArquivo; each call
        /// replaces them, so the instances created here only serve until the first header is built.
        /// </summary>
        protected clsControle controleArquivo = new clsControle();
        protected clsEmpresa empresaArquivo = new clsEmpresa();
        protected clsConta conta = new clsConta();
        protected clsInformacaoDoArquivo infoArquivo = new clsInformacaoDoArquivo();

        /// <summary>
        /// Written as the lot number into each J transaction's Controle and into the lot trailer;
        /// this class never assigns it, so it holds 0 on a new instance.
        /// </summary>
        protected int NrLote;
        protected int NrTotalLotes;      // total de lotes do arquivo
        /// <summary>
        /// Running sequence shared by the line builders: the header, each J line and the file
        /// trailer increment it before use, so it ends equal to the number of lines written. With
        /// three transactions on a fresh instance the header is 1, the J lines are 2 to 4 and the
        /// trailer is 5.
        /// </summary>
        protected int NrRegistro;
        protected int NrTotalRegistros;  // total de registro dentro do arquivo
        protected double VlTotalPagamentos;
        protected DateTime data;
        /// <summary>
        /// Connection string for the title lookups. Only LerRetorno(arquivo, conexao) sets it, and
        /// it is read by BuscarNumeroParcelaTransacao and BuscarDocumentoTransacao, which
        /// CarregarRetornoJ also reaches.
        /// </summary>
        protected string conexao;

        protected clsControle controleLote = new clsControle();
        protected clsServicoLote servicoLote = new clsServicoLote();     // Aqui tem informações de Servico, que poderia
        // está na classe de Lote
        protected clsEmpresa dadosEmpresa = new clsEmpresa();
        protected clsConta contaEmpresa = new clsConta();
        protected clsEndereco enderecoEmpresa = new clsEndereco();

        protected clsTrailerDoLote trailerLote = new clsTrailerDoLote();
        protected clsTrailerDoArquivo trailerArquivo = new clsTrailerDoArquivo();

        //Instancias que armazena as linhas dos respectivos lotes
        public List<string> lstSegmentoA = new List<string>();
        public List<string> lstSegmentoJ = new List<string>();

        /// <summary>
        /// Receives one entry per kept line on every LerRetorno(arquivo, conexao) call; nothing
        /// clears it, so a second call appends to the results of the first.
        /// </summary>
        public List<RetornoBradesco> dadosRetornoBradesco = new List<RetornoBradesco>();

        protected int layoutLote = 042; //PAGFOR
        protected int Brad1 = 20;
        protected int Brad2 = 1;

        /// <summary>
        /// Set by linhaHeaderArquivo from the current time and written twice into the header, once
        /// in a 5-character field and once in a 9-character field.
        /// </summary>
        protected string NrRemessa = "";
        #endregion

        /// <summary>
        /// Construtor da Classe Bradesco
        /// </summary>
        public BancoBradesco() { }

        //destruidor
        ~BancoBradesco() { }

        /// <summary>
        /// Método responsável em gerar a remessa Escritural
        /// </summary>
        /// <param name="headerArquivo"></param>
        /// <param name="LoteJ"></param>
        /// <param name="trailerArquivo"></param>
        /// <returns></returns>
        public string gerarRemessa(clsHeaderDoArquivo headerArquivo, clsLoteJ LoteJ, clsTrailerDoArquivo trailerArquivo)
        {
            // Criando o nome do arquivo de REMESSA e definindo o seu caminho
            string remessa = "";

            // The three builders must run in this order: the header sets NrRemessa and takes
            // sequence 1 on a fresh instance, the J lines continue the sequence and add to the
            // payment total, and the trailer reads both. No lot header or lot trailer line goes
            // into this output.
            try
            {
                // Criandoo o Header do Arquivo
                remessa += this.linhaHeaderArquivo(headerArquivo) + Environment.NewLine;

                // Every J line already ends with a newline, so no separator is added here; an
                // empty Transacoes list gives an empty string and the trailer follows the header
                // directly.
                remessa += this.linhaDetalheSegmentoJ(LoteJ.Transacoes);

                //Criando o Trailer do Arquivo
                remessa += this.linhaTrailerArquivo(trailerArquivo) + Environment.NewLine;

                // Retornando a remessa montada.
                return remessa;
            }
            catch (Exception ex)
            {
                // The caught exception is attached as InnerException; errors from the builders
                // arrive here already wrapped with their own messages.
                throw new Exception("Ocorreu um erro durante a geração da remessa.", ex);
            }
        }

        /// <summary>
        /// Método responsável em gerar a linha do header do arquivo
        /// </summary>
        /// <param name="headerArquivo"></param>
        /// <returns></returns>
        public string linhaHeaderArquivo(clsHeaderDoArquivo headerArquivo)
        {
            // The timestamp taken here only feeds NrRemessa; the date and time fields later in the
            // line come from infoArquivo.DataDoArquivo, so the two can differ.
            data = new DateTime();
            data = DateTime.Now;

            // Format "Hmmss" gives an unpadded hour, so 9:05:07 yields "90507" (five characters)
            // and 14:05:07 yields "140507" (six).
            NrRemessa = data.ToString("Hmmss");

            // Controles e informações do arquivo
            controleArquivo = headerArquivo.Controle;
            controleArquivo.NrBanco = NrBanco;
            controleArquivo.Lote = 0000;
            // This increment gives the header its sequence number, which is written as the last
            // six characters of the line; on a fresh instance it is 1.
            NrRegistro++;
            controleArquivo.Registro = NrRegistro;
            controleArquivo.CNAB = "";

            // empresaArquivo supplies the agreement number, inscription type, document, name and
            // the CNAB filler text used repeatedly below.
            empresaArquivo = headerArquivo.Empresa;
            conta = headerArquivo.Conta;
            infoArquivo = headerArquivo.InfoArquivo;
            infoArquivo.LayoutArquivo = 083; // informando o layout do escritural

            try
            {
                string linha = "";

                // Every line this class writes starts with a one-character marker: 0 for this
                // header, 1 for each J line and 9 for the file trailer. LerRetorno(arquivo,
                // conexao) keeps a returned line only when its first character is 1.
                linha += util.Preencher(0, 1, false, false);
                // The widths from the leading 1 down to the final 6 add up to 500, the same total
                // as the J and trailer lines, so changing one width changes the line length unless
                // another field changes to match.
                linha += util.Preencher(empresaArquivo.NrConvenio, 08, false, false); // Nr. convenio
                linha += util.Preencher(empresaArquivo.TipoInscricao, 1, false, false);
                linha += util.Preencher(empresaArquivo.NrCpfCnpj, 15, false, false);
                linha += util.Preencher(empresaArquivo.Nome, 40, false, true);
                // Brad1 and Brad2 are written as they stand into the 2- and 1-character fields
                // right after the company name.
                linha += util.Preencher(Brad1, 2, false, false);
                linha += util.Preencher(Brad2, 1, false, false);
                linha += util.Preencher(NrRemessa, 05, false, false); // Nr Remessa
                linha += util.Preencher(00000, 5, false, false); // Nr Retorno
                linha += util.Preencher(infoArquivo.DataDoArquivo.ToString("yyyyMMdd"), 8, false, false);
                linha += util.Preencher(infoArquivo.DataDoArquivo.ToString("HHmmss"), 6, false, false);
                // The CNAB value is reused as filler for several widths in turn (5, 3, 5, 1, then
                // 80, 217 and 8), so one value fills all of those gaps.
                linha += util.Preencher(empresaArquivo.CNAB, 05, false, true);
                linha += util.Preencher(empresaArquivo.CNAB, 03, false, true);
                linha += util.Preencher(empresaArquivo.CNAB, 05, false, true);
                linha += util.Preencher(empresaArquivo.CNAB, 01, false, false);
                // The year in this text is read from the clock when the line is built,
                // independently of DataDoArquivo.
                linha += util.Preencher("237 BRADESCO - REMESSA - MIVORIO SISTEMAS INTELIGENTES - " + DateTime.Now.ToString("yyyy"), 74, false, true);
                linha += util.Preencher(empresaArquivo.CNAB, 80, false, true);
                linha += util.Preencher(empresaArquivo.CNAB, 217, false, true);
                // NrRemessa appears a second time here, in a 9-character field, so both positions
                // carry the same time-based value.
                linha += util.Preencher(NrRemessa, 9, false, false);
                linha += util.Preencher(empresaArquivo.CNAB, 08, false, true);
                linha += util.Preencher(controleArquivo.Registro, 06, false, false);

                return linha;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha header do arquivo.", ex);
            }
        }

        /// <summary>
        /// Método respnsável em gerar a linha detalhe do Segmento J.
        /// </summary>
        /// <param name="lstSegmento"></param>
        /// <returns></returns>
        public string linhaDetalheSegmentoJ(List<clsListaJ> lstSegmento)
        {
            // Each clsListaJ becomes one line, and each line is followed by a newline. The widths
            // add up to 500 when the modality block further down appends its 40 characters. The
            // method also stamps fixed values into each transaction object, advances NrRegistro
            // and adds to VlTotalPagamentos, so a second call on one instance carries on from
            // both.
            string segmento = "";

            string linha = "";

            try
            {
                foreach (clsListaJ seg in lstSegmento)
                {
                    linha = "";

                    // The sequence number taken here is stored in Servico.NrRegistro and written
                    // as the line's last six characters; the first transaction after the header
                    // gets 2.
                    NrRegistro++;
                    // Of the values set in these lines, only Servico.NrRegistro,
                    // Servico.TipoMovimento and CodigoMoeda are written into the line text below.
                    seg.Transacao.Controle.NrBanco = NrBanco;
                    seg.Transacao.Controle.Lote = NrLote;
                    seg.Transacao.Controle.Registro = 3;
                    seg.Transacao.Servico.NrRegistro = NrRegistro;
                    seg.Transacao.Servico.TipoMovimento = 0;
                    seg.Transacao.Servico.Segmento = "J";
                    seg.Transacao.CodigoMoeda = 9;

                    linha += util.Preencher(1, 1, false, false); // fixo
                    linha += util.Preencher(seg.Complemento.Cedente.DadosPessoais.TipoInscricao, 1, false, false);
                    // An 11-character document is split so the field still spans 15 characters:
                    // the first nine digits, then "0000", then the last two, so "12345678901" is
                    // written as "123456789000001". Any other length is written whole into the
                    // 15-character field.
                    if (seg.Complemento.Cedente.DadosPessoais.NrCpfCnpj.Length == 11)
                    {
                        linha += util.Preencher(seg.Complemento.Cedente.DadosPessoais.NrCpfCnpj.Substring(0, 9), 9, false, false);
                        linha += util.Preencher("0000", 4, false, false);
                        linha += util.Preencher(seg.Complemento.Cedente.DadosPessoais.NrCpfCnpj.Substring(9, 2), 2, false, false);
                    }
                    else
                    {
                        linha += util.Preencher(seg.Complemento.Cedente.DadosPessoais.NrCpfCnpj, 15, false, false);
                    }
                    linha += util.Preencher(seg.Complemento.Cedente.DadosPessoais.Nome, 30, false, true);

                    // Street, number, complement and district are joined with ", " even when a
                    // part is empty, so an address without a complement contains ", , ". The
                    // joined text then goes into a 40-character field.
                    string endereco =
                        string.Concat(
                            seg.Complemento.Cedente.DadosResidenciais.Logradouro, ", ",
                            seg.Complemento.Cedente.DadosResidenciais.Numero.ToString(), ", ",
                            seg.Complemento.Cedente.DadosResidenciais.Complemento, ", ",
                            seg.Complemento.Cedente.DadosResidenciais.Bairro);

                    linha += util.Preencher(endereco, 40, false, true);
                    linha += util.Preencher(seg.Complemento.Cedente.DadosResidenciais.CEP, 8, false, true);

                    // Bank code, agency and account are each written with the last Preencher
                    // argument true when the value is empty and false when it is filled.
                    // ContaDDA.Nr_Conta follows the same pattern further down.
                    if (string.IsNullOrEmpty(seg.Transacao.ContaFavorecido.Nr_Bacen))
                        linha += util.Preencher(seg.Transacao.ContaFavorecido.Nr_Bacen, 3, false, true);
                    else
                        linha += util.Preencher(seg.Transacao.ContaFavorecido.Nr_Bacen, 3, false, false);

                    if (string.IsNullOrEmpty(seg.Transacao.ContaFavorecido.Nr_Agencia))
                        linha += util.Preencher(seg.Transacao.ContaFavorecido.Nr_Agencia, 6, false, true);
                    else
                        linha += util.Preencher(seg.Transacao.ContaFavorecido.Nr_Agencia, 6, false, false);

                    // Both paths take 15 characters: an empty account is one 15-character field,
                    // while a filled one is 13 characters for the number plus 2 for the check
                    // digit.
                    if (string.IsNullOrEmpty(seg.Transacao.ContaFavorecido.Nr_Conta))
                        linha += util.Preencher(seg.Transacao.ContaFavorecido.Nr_Conta, 15, false, true);
                    else
                    {
                        linha += util.Preencher(seg.Transacao.ContaFavorecido.Nr_Conta, 13, false, false);

                        // The check digit always takes two characters: empty gives two spaces, a
                        // single character is followed by one space (so "7" becomes "7 "), and
                        // longer values go into the 2-character field.
                        if (seg.Transacao.ContaFavorecido.DVConta == "")
                            linha += util.Preencher("  ", 2, false, false);
                        else
                        {
                            if (seg.Transacao.ContaFavorecido.DVConta.Length == 1)
                            {
                                linha += util.Preencher(seg.Transacao.ContaFavorecido.DVConta, 1, false, false);
                                linha += util.Preencher(" ", 1, false, false);
                            }
                            else
                            {
                                linha += util.Preencher(seg.Transacao.ContaFavorecido.DVConta, 2, false, false);
                            }
                        }
                    }

                    // SeuNumero is written twice, here in 16 characters and again later in 10.
                    // This 16-character field starts at column 119, the position that
                    // CarregarDadosRetornoBradesco reads as NossoNumero from returned lines.
                    linha += util.Preencher(seg.Transacao.SeuNumero, 16, false, false);
                    linha += util.Preencher(000, 3, false, false);
                    linha += util.Preencher(000000000000, 12, false, true);
                    linha += util.Preencher(seg.Transacao.CNAB, 15, false, true);

                    // The due date is converted once and then parsed with DateTime.Parse under the
                    // current culture at each of its three uses. It is written as yyyyMMdd in the
                    // fields starting at columns 165, 173 and 265.
                    var dataPCConvertida = util.convertToDate(seg.Transacao.DataVencimento, true);

                    linha += util.Preencher(DateTime.Parse(dataPCConvertida).ToString("yyyyMMdd"), 8, false, false);
                    linha += util.Preencher(DateTime.Parse(dataPCConvertida).ToString("yyyyMMdd"), 8, false, false);
                    linha += util.Preencher(00000000, 8, false, false);
                    linha += util.Preencher(0, 1, false, false);
                    // From here the columns match what CarregarDadosRetornoBradesco and
                    // carregarRetornoJ read: the 4-character factor at 190, the 10-character title
                    // value at 194, and the payment value, discount and additions at 204, 219 and
                    // 234.
                    linha += util.Preencher(seg.Transacao.FatorDeVencimento, 4, false, false);
                    linha += util.Preencher(seg.Transacao.ValorTitulo, 10, false, false);
                    linha += util.Preencher(seg.Transacao.ValorPagamento, 15, false, false);
                    linha += util.Preencher(seg.Transacao.Desconto, 15, false, false);
                    linha += util.Preencher(seg.Transacao.Acrescimos, 15, false, false);
                    linha += util.Preencher(01, 2, false, false);
                    linha += util.Preencher(seg.Transacao.SeuNumero, 10, false, false);
                    linha += util.Preencher(seg.Transacao.CNAB, 2, false, true);

                    // An empty modality is written as 31 and is then handled below exactly like an
                    // explicit "31", with the bar-code block.
                    if (string.IsNullOrEmpty(seg.Transacao.ContaFavorecido.Modalidade_Pagamento))
                        linha += util.Preencher(31, 2, false, true);
                    else
                        linha += util.Preencher(seg.Transacao.ContaFavorecido.Modalidade_Pagamento, 2, false, false);

                    linha += util.Preencher(DateTime.Parse(dataPCConvertida).ToString("yyyyMMdd"), 8, false, false);
                    linha += util.Preencher(seg.Transacao.CNAB, 3, false, true);
                    // These two characters land at column 276, which CarregarDadosRetornoBradesco
                    // reads back and passes to BuscarSituacaoAgendamentoTransacao.
                    linha += util.Preencher(01, 2, false, false);
                    linha += util.Preencher(seg.Transacao.CNAB, 10, false, true);
                    linha += util.Preencher(seg.Transacao.Servico.TipoMovimento, 1, false, true);
                    // This is the only Preencher call in the class that passes true as the third
                    // argument.
                    linha += util.Preencher(seg.Transacao.Servico.CodigoMovimento, 2, true, false);
                    linha += util.Preencher(seg.Transacao.CNAB, 82, false, true);

                    // Each modality branch below starts at column 373 and appends 40 characters,
                    // so the fields after it keep their positions. The three forms are the
                    // bar-code block (25+1+1+13), forty blanks in the same widths, or "C" followed
                    // by 6+2+2+29. A modality other than 31, 01, 05, 03 or 08 appends nothing
                    // here.
                    if (string.IsNullOrEmpty(seg.Transacao.ContaFavorecido.Modalidade_Pagamento))
                    {
                        linha += util.Preencher(seg.Transacao.CampoLivreCodigoBarra, 25, false, false);
                        linha += util.Preencher(seg.Transacao.DvCodigoBarras, 01, false, false);
                        linha += util.Preencher(seg.Transacao.CodigoMoeda, 01, false, false);
                        linha += util.Preencher(seg.Transacao.CNAB, 13, false, true);
                    }
                    else
                    {
                        // The comparisons use the value as Preencher formats it to two characters,
                        // which is the same text already written into the modality field, not the
                        // raw property.
                        if (util.Preencher(seg.Transacao.ContaFavorecido.Modalidade_Pagamento, 2, false, false).Equals("31"))
                        {
                            linha += util.Preencher(seg.Transacao.CampoLivreCodigoBarra, 25, false, false);
                            linha += util.Preencher(seg.Transacao.DvCodigoBarras, 01, false, false);
                            linha += util.Preencher(seg.Transacao.CodigoMoeda, 01, false, false);
                            linha += util.Preencher(seg.Transacao.CNAB, 13, false, true);
                        }

                        if (util.Preencher(seg.Transacao.ContaFavorecido.Modalidade_Pagamento, 2, false, false).Equals("01") ||
                            util.Preencher(seg.Transacao.ContaFavorecido.Modalidade_Pagamento, 2, false, false).Equals("05"))
                        {
                            linha += util.Preencher("", 25, false, true);
                            linha += util.Preencher("", 1, false, true);
                            linha += util.Preencher("", 1, false, true);
                            linha += util.Preencher("", 13, false, true);
                        }

                        if (util.Preencher(seg.Transacao.ContaFavorecido.Modalidade_Pagamento, 2, false, false).Equals("03") ||
                           util.Preencher(seg.Transacao.ContaFavorecido.Modalidade_Pagamento, 2, false, false).Equals("08"))
                        {
                            linha += util.Preencher("C", 01, false, true);
                            linha += util.Preencher(0, 6, false, false);
                            linha += util.Preencher(03, 2, false, false);
                            linha += util.Preencher(01, 2, false, false);
                            linha += util.Preencher("", 29, false, true);
                        }
                    }

                    linha += util.Preencher("", 2, false, true);
                    linha += util.Preencher("", 35, false, true);
                    linha += util.Preencher(seg.Transacao.CNAB, 22, false, true);
                    linha += util.Preencher(00000, 5, false, false);
                    linha += util.Preencher(seg.Transacao.CNAB, 1, false, true);
                    linha += util.Preencher(seg.Transacao.ContaFornecedor, 1, false, false);

                    if (string.IsNullOrEmpty(seg.Transacao.ContaDDA.Nr_Conta))
                        linha += util.Preencher(seg.Transacao.ContaDDA.Nr_Conta, 7, false, true);
                    else
                        linha += util.Preencher(seg.Transacao.ContaDDA.Nr_Conta, 7, false, false);

                    linha += util.Preencher(seg.Transacao.CNAB, 8, false, true);
                    linha += util.Preencher(seg.Transacao.Servico.NrRegistro, 6, false, false);

                    // The sum uses the paid value, not the title value. The file trailer and
                    // setTrailerLote both read this accumulator.
                    VlTotalPagamentos += seg.Transacao.ValorPagamento;

                    segmento = segmento + linha + Environment.NewLine;
                }

                // This adds the sequence value reached after the last J line, not the number of J
                // lines: a header plus three J lines on a fresh instance leaves NrRegistro at 4,
                // and 4 is added. setTrailerLote and setTrailerArquivo read this total, while
                // linhaTrailerArquivo counts with NrRegistro.
                NrTotalRegistros += NrRegistro;

                return segmento;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha do Segmento J. " + ex.Message);
            }
        }

        /// <summary>
        /// Método responsável em setar o trailer do lote
        /// </summary>
        /// <param name="trailer"></param>
        /// <returns></returns>
        public clsTrailerDoLote setTrailerLote(clsTrailerDoLote trailer)
        {
            // Copies the instance totals into the trailer object passed in and returns that same
            // object; it writes no text, and linhaTrailerLote turns the result into a line. If it
            // runs before any J line has been built, the counts it copies are still zero.
            trailer.Controle.NrBanco = NrBanco;
            trailer.Controle.Lote = NrLote;
            trailer.Controle.Registro = 5;
            trailer.Controle.CNAB = "";

            trailer.TotalDoLote.QtdRegistros = NrTotalRegistros;
            trailer.TotalDoLote.ValorTotal = VlTotalPagamentos;

            return trailer;
        }

        /// <summary>
        /// Método responsável em alimenta a linha trailer do lote
        /// </summary>
        /// <param name="trailer"></param>
        /// <returns></returns>
        public string linhaTrailerLote(clsTrailerDoLote trailer)
        {
            // Writes each field exactly as it stands on the object, so Controle and TotalDoLote
            // must already be filled, for example by setTrailerLote.
            string linha = "";

            try
            {
                linha += util.Preencher(trailer.Controle.NrBanco, 3, false, false);
                linha += util.Preencher(trailer.Controle.Lote, 4, false, false);
                linha += util.Preencher(trailer.Controle.Registro, 1, false, false);
                linha += util.Preencher(trailer.Controle.CNAB, 9, false, true);
                linha += util.Preencher(trailer.TotalDoLote.QtdRegistros, 6, false, false);
                linha += util.Preencher(trailer.TotalDoLote.ValorTotal, 18, false, false);
                linha += util.Preencher(trailer.Zeros, 15, false, false);
                linha += util.Preencher(trailer.NrAvisoDebito, 6, false, true);
                linha += util.Preencher(trailer.CNAB, 165, false, true);
                linha += util.Preencher(trailer.Ocorrencia, 10, false, true);
                return linha;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha header do arquivo.", ex);
            }
        }

        /// <summary>
        /// Método responsável em setar o trailer do arquivo
        /// </summary>
        /// <param name="trailer"></param>
        /// <returns></returns>
        public clsTrailerDoArquivo setTrailerArquivo(clsTrailerDoArquivo trailer)
        {
            // Only fills fields on the object passed in; it does not advance NrRegistro, unlike
            // linhaTrailerArquivo.
            trailer.Controle.NrBanco = NrBanco;
            trailer.Controle.Lote = 9999;
            trailer.Controle.Registro = 9;

            trailer.TotalArquivo.QtdLotes = NrTotalLotes;
            trailer.TotalArquivo.QtdRegistros = NrTotalRegistros;
            trailer.TotalArquivo.QtdContasConciliacao = 0;

            trailer.CNAB = "";

            return trailer;
        }

        /// <summary>
        /// Método responsável em alimentar a string da linha do header
        /// </summary>
        /// <param name="trailer"></param>
        /// <returns></returns>
        public string linhaTrailerArquivo(clsTrailerDoArquivo trailer)
        {
            // Takes the final sequence number and uses it both as the record number and as the
            // total line count. For a header plus three J lines on a fresh instance, both are 5.
            string trailerArquivo = "";
            
            NrRegistro++;

            // New Controle and TotalArquivo objects replace whatever the caller had set on the
            // trailer, so the line written here does not depend on an earlier setTrailerArquivo
            // call.
            trailer.Controle = new clsControle()
            {
                NrBanco = NrBanco,
                Lote = 9999,
                Registro = NrRegistro,
                CNAB = ""
            };

            trailer.TotalArquivo = new clsTotalArquivo()
            {
                QtdLotes = NrTotalLotes,
                QtdRegistros = NrRegistro,
                QtdContasConciliacao = 0,
                CNAB = ""
            };

            trailer.CNAB = "";

            try
            {
                // The trailer spans 1+6+17+470+6 = 500 characters, and its sequence number appears
                // twice: right after the leading 9 and again at the end.
                trailerArquivo += util.Preencher(9, 1, false, false);
                trailerArquivo += util.Preencher(trailer.Controle.Registro, 6, false, false);
                // This total is VlTotalPagamentos, which adds up ValorPagamento from each J line, not
                // ValorTitulo. It also keeps growing across calls on the same instance.
                trailerArquivo += util.Preencher(VlTotalPagamentos, 17, false, false);
                trailerArquivo += util.Preencher(trailer.CNAB, 470, false, true);
                trailerArquivo += util.Preencher(trailer.TotalArquivo.QtdRegistros, 6, false, false);

                return trailerArquivo;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha header do arquivo.", ex);
            }
        }

        /// <summary>
        /// Método responsável em ler os dados do retorno 
        /// </summary>
        /// <param name="arquivo"></param>
        public void LerRetorno(string arquivo)
        {
            // Lines are split on CRLF only, and empty lines are dropped; a file that uses bare LF
            // arrives as a single line and is classified only by its character at column 13.
            List<string> lista = new List<string>(arquivo.Split(new[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries));
            ListaSegmentos listaSegmentos = new ListaSegmentos
            {
                ListaSegmentoA = new List<string>(),
                ListaSegmentoJ = new List<string>(),
                ListaSegmentoJ52 = new List<string>(),
                ListaSegmentoN = new List<string>(),
                ListaSegmentoO = new List<string>(),
            };

            // Classification runs before the try block, so its errors surface with the message
            // that AlimentarListasSegmento builds rather than the "Erro: " wrapper below.
            AlimentarListasSegmento(ref listaSegmentos, lista);

            try
            {
                // Each typed list is replaced only when its group has lines; a group missing from
                // this file leaves the property with whatever an earlier call assigned.
                if (listaSegmentos.ListaSegmentoA.Count > 0)
                {
                    ListaSegmentoAClasse = null;
                    ListaSegmentoAClasse = CarregarRetornoA(listaSegmentos.ListaSegmentoA);
                }

                if (listaSegmentos.ListaSegmentoJ.Count > 0)
                {
                    ListaSegmentoJClasse = null;
                    ListaSegmentoJClasse = CarregarRetornoJ(listaSegmentos.ListaSegmentoJ);
                }

                if (listaSegmentos.ListaSegmentoJ52.Count > 0)
                {
                    ListaSegmentoJ52Classe = null;
                    ListaSegmentoJ52Classe = CarregarRetornoJ52(listaSegmentos.ListaSegmentoJ52);
                }

                if (listaSegmentos.ListaSegmentoN.Count > 0)
                {
                    ListaSegmentoNClasse = null;
                    ListaSegmentoNClasse = CarregarRetornoN(listaSegmentos.ListaSegmentoN);
                }

                if (listaSegmentos.ListaSegmentoO.Count > 0)
                {
                    ListaSegmentoOClasse = null;
                    ListaSegmentoOClasse = CarregarRetornoO(listaSegmentos.ListaSegmentoO);
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Erro: ", ex);
            }
        }

        /// <summary>
        /// Ler retorno de DDA.
        /// </summary>
        /// <param name="arquivo"></param>
        /// <param name="conexao"></param>
        public void LerRetorno(string arquivo, string conexao)
        {
            // The connection is stored first because the lookups reached from
            // CarregarDadosRetornoBradesco read the conexao field. cont numbers the kept lines
            // from 1 and is passed along with each one.
            this.conexao = conexao;
            int cont = 1;

            List<string> lStrRetorno = new List<string>(arquivo.Split(new[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries));

            foreach (string line in lStrRetorno)
            {
                // An exception on any line stops the loop, and entries already added for earlier
                // lines stay in dadosRetornoBradesco.
                try
                {
                    // Verifica identificação do registro
                    if (line.Substring(0, 1) != "1")
                        continue;

                    // Only lines whose first character is "1" reach here; empty lines never do,
                    // because the split removes them before Substring could fail on them.
                    dadosRetornoBradesco.Add(CarregarDadosRetornoBradesco(line, cont));
                    cont++;
                }
                catch (Exception e)
                {
                    throw new Exception("Erro ao carregar o retorno do arquivo bancário.", e);
                }

            }
        }

        /// <summary>
        /// Sorts raw lines into the lists by the segment letter at zero-based column 13, and skips
        /// lines with any letter other than A, J, N or O. A line shorter than 14 characters makes
        /// Substring throw, and the new exception keeps only the message of the caught one.
        /// </summary>
        private void AlimentarListasSegmento(ref ListaSegmentos listaSegmentos, List<string> list)
        {
            string tipoSegmento = "";

            foreach (string linha in list)
            {
                try
                {
                    tipoSegmento = linha.Substring(13, 1);
                    switch (tipoSegmento)
                    {
                        case "A":
                            listaSegmentos.ListaSegmentoA.Add(linha);
                            break;
                        case "J":
                            SelecionarSegmentoJ(listaSegmentos, linha);
                            break;
                        case "N":
                            listaSegmentos.ListaSegmentoN.Add(linha);
                            break;
                        case "O":
                            listaSegmentos.ListaSegmentoO.Add(linha);
                            break;
                        default:
                            break;
                    }
                }
                catch (Exception ex)
                {
                    throw new Exception("Erro ao carregar o retorno do arquivo bancário. " + ex.Message);
                }


            }
        }

        /// <summary>
        /// A J line whose two characters at column 17 are "52" goes to the J52 list, and every
        /// other J line goes to the plain J list; CarregarRetornoJ52 later joins the two parts into
        /// the segment name.
        /// </summary>
        private static void SelecionarSegmentoJ(ListaSegmentos listaSegmentos, string linha)
        {
            if (linha.Substring(17, 2) != "52")
            {
                listaSegmentos.ListaSegmentoJ.Add(linha);
            }
            else
            {
                listaSegmentos.ListaSegmentoJ52.Add(linha);
            }
        }
        /// <summary>
        /// Método responsável em carregar o retorno do arquivo de R.E.T
        /// </summary>
        /// <param name="retorno"></param>
        /// <returns></returns>
        public List<clsSegmentoA> CarregarRetornoA(List<string> retorno)
        {
            // Parses each A line by fixed zero-based offsets into new objects created for that
            // line. There is no try block here, so a conversion error goes up to LerRetorno, which
            // wraps it.
            List<clsSegmentoA> listaA = new List<clsSegmentoA>();

            foreach (string linhaA in retorno)
            {
                clsControle controle = new clsControle();
                clsServico servico = new clsServico();
                clsEntidade favorecido = new clsEntidade();
                clsConta conta = new clsConta();
                clsCredito credito = new clsCredito();

                // Armazena informações do Controle
                controle.NrBanco = linhaA.Substring(0, 3).Trim();
                // Numeric fields go through Convert.ToInt32 after Trim, so an all-blank field
                // becomes an empty string and raises a FormatException.
                controle.Lote = Convert.ToInt32(linhaA.Substring(3, 4).Trim());
                controle.Registro = Convert.ToInt32(linhaA.Substring(7, 1).Trim());

                // Armazena informações do Servico
                servico.NrRegistro = Convert.ToInt32(linhaA.Substring(8, 5).Trim());
                servico.Segmento = linhaA.Substring(13, 1).Trim();
                servico.TipoMovimento = Convert.ToInt32(linhaA.Substring(14, 1).Trim());
                servico.CodigoMovimento = Convert.ToInt32(linhaA.Substring(15, 2).Trim());

                // Armazena informações da conta
                conta.CamaraCentralizadora = Convert.ToInt32(linhaA.Substring(17, 3).Trim());
                conta.NrBanco = linhaA.Substring(20, 3).Trim();
                conta.NrAgencia = linhaA.Substring(23, 5).Trim();
                conta.DVAgConta = linhaA.Substring(28, 1).Trim();
                conta.NrConta = Convert.ToInt32(linhaA.Substring(29, 12).Trim());
                conta.DVConta = linhaA.Substring(41, 1).Trim();

                // Armazena informações da Entidade
                favorecido.Nome = linhaA.Substring(42, 30).Trim();

                // Armazena informações de Credito
                credito.SeuNumero = linhaA.Substring(73, 20).Trim();
                credito.DataPagamento = util.convertToDate(linhaA.Substring(93, 8).Trim(), true);
                credito.TipoMoeda = linhaA.Substring(101, 3).Trim();
                // Fifteen digits with a comma inserted after the thirteenth give two decimals:
                // "000000000012345" becomes "0000000000123,45" before conversion.
                credito.ValorPagamento = util.convertToDouble(linhaA.Substring(119, 15).Trim().Insert(13, ","));
                // NossoNumero here and NrDocumentoRetorno below are read from the same 20
                // characters at column 134.
                credito.NossoNumero = linhaA.Substring(134, 20).Trim();
                credito.DataRealPagamento = util.convertToDate(linhaA.Substring(154, 8).Trim(), true);
                credito.ValorRealPagamento = util.convertToDouble(linhaA.Substring(162, 15).Trim().Insert(13, ","));

                conta.HistoricoCC = linhaA.Substring(177, 40).Trim();

                // Armazena informações do NrDocumentoRetorno
                string NrDocumentoRetorno = linhaA.Substring(134, 20).Trim();
                // Armazena informações do CodigoFinalidadeDOC
                string codigoFinalidadeDOC = linhaA.Substring(217, 2).Trim();
                // Armazena informações do CodigoFinalidadeTED
                string codigoFinalidadeTED = linhaA.Substring(219, 5).Trim();
                // Armazena informações do Aviso
                string Aviso = linhaA.Substring(229, 1).Trim();
                // Armazena informações de Ocorrencia
                string ocorrencia = SelecionarOcorrencia(linhaA.Substring(230, 10).Trim());

                // Lines whose real payment date comes back as "00/00/0000" or empty are left out,
                // after all their fields have been parsed.
                if (credito.DataRealPagamento == "00/00/0000" || string.IsNullOrEmpty(credito.DataRealPagamento))
                    continue;

                listaA.Add(new clsSegmentoA
                {
                    Controle = controle,
                    Servico = servico,
                    Favorecido = favorecido,
                    ContaFavorecido = conta,
                    Credito = credito,
                    NrDocumentoRetorno = NrDocumentoRetorno,
                    CodigoFinalidadeDOC = codigoFinalidadeDOC,
                    CodigoFinalidadeTED = codigoFinalidadeTED,
                    Aviso = Aviso,
                    Ocorrencia = ocorrencia
                });
            }

            return listaA;
        }

        /// <summary>
        /// Método responsável em carregar o retorno do arquivo de R.E.T
        /// </summary>
        /// <param name="retorno"></param>
        /// <returns></returns>
        public List<clsSegmentoJ> CarregarRetornoJ(List<string> retorno)
        {
            // Besides parsing, each line can trigger two lookups through conexao: first the parcel
            // by SeuNumero, then the title by the parcel's cdLancamento, which fills
            // CodigoLancamento. On the LerRetorno(arquivo) path, conexao holds whatever an earlier
            // two-argument call stored, or null on a fresh instance.
            List<clsSegmentoJ> listaJ = new List<clsSegmentoJ>();

            try
            {
                foreach (string linha in retorno)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    clsEntidade entidade = new clsEntidade();
                    clsSegmentoJ segmentoJ = new clsSegmentoJ();

                    controle.NrBanco = linha.Substring(0, 3).Trim();
                    // These conversions receive untrimmed text; Convert.ToInt32 accepts leading
                    // and trailing spaces, but an all-blank field throws.
                    controle.Lote = Convert.ToInt32(linha.Substring(3, 4));
                    controle.Registro = Convert.ToInt32(linha.Substring(7, 1));

                    servico.NrRegistro = Convert.ToInt32(linha.Substring(8, 5));
                    servico.Segmento = linha.Substring(13, 1);
                    servico.TipoMovimento = Convert.ToInt32(linha.Substring(14, 1));
                    servico.CodigoMovimento = Convert.ToInt32(linha.Substring(15, 2));

                    segmentoJ.CodigoBarras = linha.Substring(17, 44).Trim();
                    segmentoJ.NomeCedente = linha.Substring(61, 30).Trim();
                    segmentoJ.DataDeVencimento = util.convertToDate(linha.Substring(91, 8), true).ToString();
                    // Same 13-plus-2 split as the A values: the comma goes after the thirteenth of
                    // fifteen characters, leaving the last two as decimals.
                    segmentoJ.ValorTitulo = util.convertToDouble(linha.Substring(99, 15).Insert(13, ","));
                    segmentoJ.Desconto = Convert.ToDouble(linha.Substring(114, 13));
                    segmentoJ.Multa = Convert.ToDouble(linha.Substring(129, 13));
                    segmentoJ.DataPagamento = util.convertToDate(linha.Substring(144, 8), true).ToString();
                    segmentoJ.ValorPagamento = util.convertToDouble(linha.Substring(152, 15).Insert(13, ","));
                    segmentoJ.QtdMoeda = Convert.ToInt64(linha.Substring(167, 10));
                    segmentoJ.SeuNumero = linha.Substring(182, 20).Trim();

                    // The lookup key is SeuNumero trimmed but with any leading zeros kept, whereas
                    // CarregarDadosRetornoBradesco strips leading zeros before its own lookup.
                    FinanceiroTitulosAPagarParcelas finTitulosAPagarParcelas = BuscarNumeroParcelaTransacao(segmentoJ.SeuNumero);

                    if (finTitulosAPagarParcelas != null)
                    {
                        FinanceiroTitulosAPagar finTitulosAPagar = BuscarDocumentoTransacao(finTitulosAPagarParcelas.cdLancamento);
                        if (finTitulosAPagar != null)
                            segmentoJ.CodigoLancamento = finTitulosAPagar.cdLancamento.ToString();

                    }

                    // NossoNumero is not trimmed, so it keeps all 20 characters including padding.
                    segmentoJ.NossoNumero = linha.Substring(202, 20);
                    segmentoJ.CodigoMoeda = Convert.ToInt32(linha.Substring(222, 2));
                    // The 10-character occurrence field is trimmed and matched exactly, so only a
                    // single known two-character code maps to its text; anything else, such as two
                    // codes side by side, falls to the default of SelecionarOcorrencia.
                    segmentoJ.Ocorrencia = SelecionarOcorrencia(linha.Substring(230, 10).Trim());

                    segmentoJ.Controle = controle;
                    segmentoJ.Servico = servico;

                    // Verificar para não deixar linhas na classe sem conteúdo.
                    if (segmentoJ.DataPagamento != "00/00/0000" && !string.IsNullOrEmpty(segmentoJ.DataPagamento))
                    {
                        listaJ.Add(segmentoJ);
                    }
                }

                return listaJ;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento J.", ex);
            }
        }

        /// <summary>
        /// Reads the three party blocks of each J52 line into new clsFornecedor objects, each made
        /// of an inscription type (1), a document (15) and a name (40) starting at columns 19, 75
        /// and 131. No date filter applies, so every line that parses yields an entry; one failing
        /// line stops the whole list.
        /// </summary>
        public List<clsSegmentoJ52> CarregarRetornoJ52(List<string> retorno)
        {
            List<clsSegmentoJ52> listaJ52 = new List<clsSegmentoJ52>();

            try
            {
                foreach (string linha in retorno)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();

                    // Armazena informações do Sacado
                    clsFornecedor sacado = new clsFornecedor();
                    // Armazena informações do Cedente
                    clsFornecedor cedente = new clsFornecedor();
                    // Armazena informações do Sacador
                    clsFornecedor sacador = new clsFornecedor();

                    clsSegmentoJ52 segmentoJ52 = new clsSegmentoJ52();

                    controle.NrBanco = linha.Substring(0, 3).Trim();
                    controle.Lote = Convert.ToInt32(linha.Substring(3, 4));
                    controle.Registro = Convert.ToInt32(linha.Substring(7, 1));

                    servico.NrRegistro = Convert.ToInt32(linha.Substring(8, 5));
                    // The segment letter and the "52" at column 17 are joined, so Segmento holds
                    // "J52" for these entries.
                    servico.Segmento = (linha.Substring(13, 1) + linha.Substring(17, 2));
                    // A blank movement code becomes 0 instead of throwing, which the other parsers
                    // do not allow.
                    servico.CodigoMovimento = Convert.ToInt32((linha.Substring(15, 2).Trim()) == "" ? "0" : linha.Substring(15, 2).Trim());

                    // Informativo da empresa, no caso o CEDENTE
                    sacado.DadosPessoais.TipoInscricao = Convert.ToInt32(linha.Substring(19, 1));
                    sacado.DadosPessoais.NrCpfCnpj = linha.Substring(20, 15).Trim();
                    sacado.DadosPessoais.Nome = linha.Substring(35, 40).Trim();

                    // Informativo do quem esta emitindo a OP, no caso o órgão competente que esta emitindo a OP(?)
                    cedente.DadosPessoais.TipoInscricao = Convert.ToInt32(linha.Substring(75, 1));
                    cedente.DadosPessoais.NrCpfCnpj = linha.Substring(76, 15).Trim();
                    cedente.DadosPessoais.Nome = linha.Substring(91, 40).Trim();

                    // Informativo do FAVORECIDO DDA
                    sacador.DadosPessoais.TipoInscricao = Convert.ToInt32(linha.Substring(131, 1));
                    sacador.DadosPessoais.NrCpfCnpj = linha.Substring(132, 15).Trim();
                    sacador.DadosPessoais.Nome = linha.Substring(147, 40).Trim();

                    segmentoJ52.Controle = controle;
                    segmentoJ52.Servico = servico;
                    segmentoJ52.Sacado = sacado;
                    segmentoJ52.Cedente = cedente;
                    segmentoJ52.Sacador = sacador;

                    listaJ52.Add(segmentoJ52);
                }

                return listaJ52;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento J.", ex);
            }
        }

        /// <summary>
        /// The two characters at column 17 choose the annex: "01" fills Anexo17 and clears
        /// Anexo16_18, and anything else does the reverse. Both branches read the name, date and
        /// value at the same columns, and a line whose date comes back as "00/00/0000" or empty is
        /// skipped before the shared fields are set.
        /// </summary>
        public List<SegmentoN> CarregarRetornoN(List<string> retorno)
        {
            List<SegmentoN> listaN = new List<SegmentoN>();

            try
            {
                foreach (string linha in retorno)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    SegmentoN segmentoN = new SegmentoN();
                    AnexoC16_18 anexoC16_18 = new AnexoC16_18();
                    AnexoC17 anexoC17 = new AnexoC17();


                    controle.NrBanco = linha.Substring(0, 3);
                    controle.Lote = Convert.ToInt32(linha.Substring(3, 4));
                    controle.Registro = Convert.ToInt32(linha.Substring(7, 1));

                    servico.NrRegistro = Convert.ToInt32(linha.Substring(8, 5));
                    servico.Segmento = linha.Substring(13, 1);
                    servico.TipoMovimento = Convert.ToInt32(linha.Substring(14, 1));
                    servico.CodigoMovimento = Convert.ToInt32(linha.Substring(15, 2));

                    if (linha.Substring(17, 2) == "01")
                    {
                        segmentoN.Anexo16_18 = null;

                        segmentoN.Anexo17.nomeContribuinte = linha.Substring(57, 30).Trim(); //Nome do Contribuinte
                        segmentoN.Anexo17.dataArrecadacao = util.convertToDate(linha.Substring(87, 8), true).ToString(); //Data da Arrecadacao
                        // Thirteen characters with the comma inserted at position 11 split off the
                        // last two digits as the decimals.
                        segmentoN.Anexo17.valorPagamento = util.convertToDouble(linha.Substring(95, 13).Insert(11, ",")); //Valor principal
                        segmentoN.Anexo17.mesAnoCompetencia = linha.Substring(88, 6); //Codigo Mes e Ano

                        if (segmentoN.Anexo17.dataArrecadacao == "00/00/0000" || string.IsNullOrEmpty(segmentoN.Anexo17.dataArrecadacao))
                            continue;
                    }
                    else
                    {
                        segmentoN.Anexo17 = null;

                        segmentoN.Anexo16_18.nomeContribuinte = linha.Substring(57, 30).Trim(); //Nome de Contribuinte
                        segmentoN.Anexo16_18.dataPagamento = util.convertToDate(linha.Substring(87, 8), true).ToString(); //Data do Pagamento
                        segmentoN.Anexo16_18.valorPrincipal = util.convertToDouble(linha.Substring(95, 13).Insert(11, ",")); //Valor Principal

                        if (segmentoN.Anexo16_18.dataPagamento == "00/00/0000" || string.IsNullOrEmpty(segmentoN.Anexo16_18.dataPagamento))
                            continue;
                    }


                    // NossoNumero starts at column 17, so its first two characters are the same
                    // ones that chose the annex above.
                    segmentoN.NossoNumero = linha.Substring(17, 20);
                    segmentoN.SeuNumero = linha.Substring(37, 20);
                    segmentoN.Ocorrencia = SelecionarOcorrencia(linha.Substring(230, 10).TrimStart().Trim().TrimEnd());
                    segmentoN.Controle = controle;
                    segmentoN.Servico = servico;

                    listaN.Add(segmentoN);
                }

                return listaN;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento N.", ex);

            }

        }

        /// <summary>
        /// Parses each O line at fixed columns: bar code, name, due and payment dates, paid value
        /// and the two reference numbers. Only lines with a payment date are kept. CodigoBarras,
        /// SeuNumero and NossoNumero keep their padding because they are not trimmed.
        /// </summary>
        public List<SegmentoO> CarregarRetornoO(List<string> retorno)
        {
            List<SegmentoO> listaO = new List<SegmentoO>();

            try
            {
                foreach (string linha in retorno)
                {
                    // Armazena informações de Controle
                    clsControle controle = new clsControle();
                    // Armazena informações de Servico
                    clsServico servico = new clsServico();
                    // Armazena informações de Itens da O
                    SegmentoO segmentoO = new SegmentoO();

                    controle.NrBanco = linha.Substring(0, 3);
                    controle.Lote = Convert.ToInt32(linha.Substring(3, 4));
                    controle.Registro = Convert.ToInt32(linha.Substring(7, 1));

                    servico.NrRegistro = Convert.ToInt32(linha.Substring(8, 5));
                    servico.Segmento = linha.Substring(13, 1);
                    servico.TipoMovimento = Convert.ToInt32(linha.Substring(14, 1));
                    servico.CodigoMovimento = Convert.ToInt32(linha.Substring(15, 2));

                    segmentoO.CodigoBarras = linha.Substring(17, 44);
                    segmentoO.NomeConcessionaria = linha.Substring(61, 30).Trim();
                    segmentoO.DataVencimento = util.convertToDate(linha.Substring(91, 8), true).ToString();
                    segmentoO.DataPagamento = util.convertToDate(linha.Substring(99, 8), true).ToString();
                    // The paid value uses the 13-plus-2 split: fifteen characters with a comma
                    // placed before the last two digits.
                    segmentoO.ValorPago = util.convertToDouble(linha.Substring(107, 15).Insert(13, ","));
                    segmentoO.SeuNumero = linha.Substring(122, 20);
                    segmentoO.NossoNumero = linha.Substring(142, 20);
                    segmentoO.Ocorrencia = SelecionarOcorrencia(linha.Substring(230, 10).TrimStart().Trim().TrimEnd());
                    segmentoO.Controle = controle;
                    segmentoO.Servico = servico;

                    // Verificar para não deixar linhas na classe sem conteúdo.
                    if (segmentoO.DataPagamento != "00/00/0000" && !string.IsNullOrEmpty(segmentoO.DataPagamento))
                    {
                        listaO.Add(segmentoO);
                    }
                }

                return listaO;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento O.", ex);
            }
        }

        /// <summary>
        /// Maps one returned line into a RetornoBradesco using the columns that
        /// linhaDetalheSegmentoJ writes, then looks up the parcel and its title. A null or empty
        /// line gives back an object holding only default values. The catch block only rethrows, so
        /// parse errors reach LerRetorno unchanged.
        /// </summary>
        public RetornoBradesco CarregarDadosRetornoBradesco(string linha, int contador)
        {
            RetornoBradesco retornoBradesco = new RetornoBradesco();

            try
            {
                if (!string.IsNullOrEmpty(linha))
                {
                    retornoBradesco.identificacaoRegistro = linha.Substring(0, 1);
                    retornoBradesco.TipoInscricao = linha.Substring(1, 1);
                    // Column 119 is where the outgoing J line puts SeuNumero; here those 16
                    // characters are read as NossoNumero and, below, used again as the lookup key.
                    retornoBradesco.NossoNumero = int.Parse(linha.Substring(119, 16));
                    retornoBradesco.SeuNumero = linha.Substring(150, 15);
                    // The payment date comes from column 265 and the due date from 165, matching
                    // the third and first date fields of the outgoing line.
                    retornoBradesco.DataPagamento = util.convertToDate(linha.Substring(265, 8), false).ToString();
                    retornoBradesco.DataVencimento = util.convertToDate(linha.Substring(165, 8), false).ToString();
                    // These three values go to convertToDouble as 15 raw characters with no comma
                    // inserted, while ValorTitulo uses its own 8-plus-2 split.
                    retornoBradesco.ValorDesconto = util.convertToDouble(linha.Substring(219, 15));
                    retornoBradesco.ValorJuro = util.convertToDouble(linha.Substring(234, 15));
                    retornoBradesco.ValorPago = util.convertToDouble(linha.Substring(204, 15));
                    retornoBradesco.ValorTitulo = convertValorTituloToDouble(linha.Substring(194, 10));
                    // Codes at column 276 that BuscarSituacaoAgendamentoTransacao does not list
                    // come back as an empty string.
                    retornoBradesco.SituacaoAgendamento = BuscarSituacaoAgendamentoTransacao(linha.Substring(276, 2));
                    // long.Parse followed by ToString drops leading zeros, so "0000000000012345"
                    // is looked up as "12345".
                    FinanceiroTitulosAPagarParcelas finTitulosAPagarParcelas = BuscarNumeroParcelaTransacao(long.Parse(linha.Substring(119, 16)).ToString());

                    // When a parcel is found, its number, balance and cdLancamento are copied, and
                    // the title is fetched by cdLancamento for its document number; a missing
                    // title leaves NumeroDocumento at its default. With no parcel, all four fields
                    // are set to zero or empty.
                    if (finTitulosAPagarParcelas != null)
                    {
                        retornoBradesco.NumeroParcela = finTitulosAPagarParcelas.nrParcela;
                        retornoBradesco.ValorSaldo = finTitulosAPagarParcelas.vlSaldo;
                        retornoBradesco.CodigoLancamento = finTitulosAPagarParcelas.cdLancamento;

                        FinanceiroTitulosAPagar finTitulosAPagar = BuscarDocumentoTransacao(finTitulosAPagarParcelas.cdLancamento);

                        if (finTitulosAPagar != null)
                            retornoBradesco.NumeroDocumento = finTitulosAPagar.nrDocumento.ToString();

                    }
                    else
                    {
                        retornoBradesco.NumeroParcela = 0;
                        retornoBradesco.ValorSaldo = 0;
                        retornoBradesco.CodigoLancamento = 0;
                        retornoBradesco.NumeroDocumento = "";
                    }
                }
            }
            catch (Exception)
            {
                throw;
            }

            return retornoBradesco;
        }

        /// <summary>
        /// Busca um registro de Numero da parcela com o Nosso Número informado.
        /// </summary>
        private FinanceiroTitulosAPagarParcelas BuscarNumeroParcelaTransacao(string id)
        {
            // Each call builds a new TitulosAPagarParcelas from the current conexao; callers treat
            // a null result as not found.
            return new TitulosAPagarParcelas(conexao).BuscarRegistroParcelaTransacaoDDA(id);
        }

        /// <summary>
        /// Busca um documento que referencie a parcela informada.
        /// </summary>
        private FinanceiroTitulosAPagar BuscarDocumentoTransacao(int lancamento)
        {
            // Same pattern with TitulosAPagar, keyed by the lancamento code taken from a parcel;
            // callers check for null before using the result.
            return new TitulosAPagar(conexao).BuscarRegistroTituloAPagar(lancamento);
        }

        /// <summary>
        /// Seleciona o Situação do Agendamento
        /// </summary>
        private string BuscarSituacaoAgendamentoTransacao(string codigo)
        {
            // Maps the two-character code to a fixed text; codes outside the listed ones, blanks
            // included, return string.Empty. The catch block only rethrows.
            string sitAgendamento = string.Empty;

            try
            {
                if (codigo == "01")
                    sitAgendamento = "NÃO PAGO";

                else if (codigo == "02")
                    sitAgendamento = "PAGO";

                else if (codigo == "05")
                    sitAgendamento = "BAIXA COBR SEM PAGAMENTO";

                else if (codigo == "06")
                    sitAgendamento = "BAIXA COBR COM PAGAMENTO";

                else if (codigo == "07")
                    sitAgendamento = "COM INST DE PROTESTO";

                else if (codigo == "08")
                    sitAgendamento = "TRANSF PARA CARTÓRIO";

                else if (codigo == "09")
                    sitAgendamento = "BAIXADO PELO DESCONTO";

                else if (codigo == "11")
                    sitAgendamento = "CHEQUE OP ESTORNADO";

                else if (codigo == "22")
                    sitAgendamento = "Cheque O.P. Emitido";

            }
            catch (Exception)
            {
                throw;
            }

            return sitAgendamento;
        }

        private double convertValorTituloToDouble(string value)
        {
            Regex regex = new Regex("([0-9]{8})([0-9]{2})");
            return Convert.ToDouble(string.Format("{0:0,0.00}", regex.Replace(value, "$1,$2")));
        }

        /// <summary>
        /// Reads J values at the positions of the 500-column outgoing layout: document at 2, name
        /// at 17, factor at 190 and amounts from 194. It does not use the positions that
        /// CarregarRetornoJ reads. The controle and servico objects are created once before the
        /// loop and attached to every entry, so changing one entry's Controle changes them all.
        /// </summary>
        public List<clsSegmentoJ> carregarRetornoJ(List<string> retorno)
        {
            clsControle controle = new clsControle();
            clsServico servico = new clsServico();
            clsEntidade entidade = new clsEntidade();
            List<clsSegmentoJ> listaJ = new List<clsSegmentoJ>();

            try
            {
                foreach (string linha in retorno)
                {
                    clsSegmentoJ segmentoJ = new clsSegmentoJ();

                    segmentoJ.NrCpfCnpjCedente = linha.Substring(2, 15);
                    segmentoJ.NomeCedente = linha.Substring(17, 30);
                    segmentoJ.NossoNumero = linha.Substring(138, 12);
                    segmentoJ.SeuNumero = linha.Substring(150, 15);
                    segmentoJ.DataDeVencimento = util.convertToDate(linha.Substring(91, 8), false);
                    segmentoJ.FatorDeVencimento = linha.Substring(190, 4);
                    segmentoJ.ValorTitulo = util.convertToDouble(linha.Substring(194, 10));
                    segmentoJ.ValorPagamento = util.convertToDouble(linha.Substring(204, 15));
                    segmentoJ.Desconto = util.convertToDouble(linha.Substring(219, 15));
                    segmentoJ.Acrescimos = util.convertToDouble(linha.Substring(234, 15));
                    segmentoJ.DataPagamento = util.convertToDate(linha.Substring(165, 8), false).ToString();
                    segmentoJ.CodigoMoeda = Convert.ToInt32(linha.Substring(273, 3));

                    segmentoJ.Controle = controle;
                    segmentoJ.Servico = servico;

                    listaJ.Add(segmentoJ);
                }

                return listaJ;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento A.", ex);
            }
        }

        /// <summary>
        /// Returns the code followed by its description, in upper case. Matching is exact and
        /// case-sensitive, so "ae" or a padded " AE" fall to the default. The default returns the
        /// input followed by a fixed note, and ToUpper then uppercases both the note and the input.
        /// </summary>
        public string SelecionarOcorrencia(string codigoOcorrencia)
        {
            string Ocorrencia = "";

            switch (codigoOcorrencia)
            {
                case "00":
                    Ocorrencia = "00 - PAGAMENTO EFETUADO";
                    break;
                case "AE":
                    Ocorrencia = "AE - DATA DE PAGAMENTO ALTERADA";
                    break;
                case "AG":
                    Ocorrencia = "AG - NÚMERO DO LOTE INVÁLIDO";
                    break;
                case "AH":
                    Ocorrencia = "AH - NÚMERO SEQUENCIAL DO REGISTRO NO LOTE INVÁLIDO";
                    break;
                case "AI":
                    Ocorrencia = "AI - PRODUTO DEMONSTRATIVO DE PAGAMENTO NÃO CONTRATADO";
                    break;
                case "AJ":
                    Ocorrencia = "AJ - TIPO DE MOVIMENTO INVÁLIDO";
                    break;
                case "AL":
                    Ocorrencia = "AL - CÓDIGO DO BANCO FAVORECIDO INVÁLIDO";
                    break;
                case "AM":
                    Ocorrencia = "AM - AGÊNCIA DO FAVORECIDO INVÁLIDA";
                    break;
                case "AN":
                    Ocorrencia =
                        "AN - CONTA CORRENTE DO FAVORECIDO INVÁLIDA / CONTA INVESTIMENTO EXTINTA EM - 30/04/2011";
                    break;
                case "AO":
                    Ocorrencia = "AO - NOME DO FAVORECIDO INVÁLIDO";
                    break;
                case "AP":
                    Ocorrencia =
                        "AP - DATA DE PAGAMENTO / DATA DE VALIDADE / HORA DE LANÇAMENTO / ARRECADAÇÃO / APURAÇÃO INVÁLIDA";
                    break;
                case "AQ":
                    Ocorrencia = "AQ - QUANTIDADE DE REGISTROS MAIOR QUE 999999";
                    break;
                case "AR":
                    Ocorrencia = "AR - VALOR ARRECADADO / LANÇAMENTO INVÁLIDO";
                    break;
                case "BC":
                    Ocorrencia = "BC - NOSSO NÚMERO INVÁLIDO";
                    break;
                case "BD":
                    Ocorrencia = "BD - PAGAMENTO AGENDADO";
                    break;
                case "BE":
                    Ocorrencia = "BE - PAGAMENTO AGENDADO COM FORMA ALTERADA PARA OP";
                    break;
                case "BI":
                    Ocorrencia = "BI - CNPJ / CPF DO FAVORECIDO NO SEGMENTOJ-52 ou B INVÁLIDO";
                    break;
                case "BL":
                    Ocorrencia = "BL - VALOR DA PARCELA INVÁLIDO";
                    break;
                case "CD":
                    Ocorrencia = "CD - CNPJ / CPF INFORMADO DIVERGENTE DO CADASTRADO";
                    break;
                case "CE":
                    Ocorrencia = "CE - PAGAMENTO CANCELADO";
                    break;
                case "CF":
                    Ocorrencia = "CF - VALOR DO DOCUMENTO INVÁLIDO";
                    break;
                case "CG":
                    Ocorrencia = "CG - VALOR DO ABATIMENTO INVÁLIDO";
                    break;
                case "CH":
                    Ocorrencia = "CH - VALOR DO DESCONTO INVÁLIDO";
                    break;
                case "CI":
                    Ocorrencia =
                        "CI - CNPJ / CPF / IDENTIFICADOR / INSCRIÇÃO ESTADUAL / INSCRIÇÃO NO CAD / ICMS INVÁLIDO";
                    break;
                case "CJ":
                    Ocorrencia = "CJ - VALOR DA MULTA INVÁLIDO";
                    break;
                case "CK":
                    Ocorrencia = "CK - TIPO DE INSCRIÇÃO INVÁLIDA";
                    break;
                case "CL":
                    Ocorrencia = "CL - VALOR DO INSS INVÁLIDO";
                    break;
                case "CM":
                    Ocorrencia = "CM - VALOR DO COFINS INVÁLIDO";
                    break;
                case "CN":
                    Ocorrencia = "CN - CONTA NÃO CADASTRADA";
                    break;
                case "CO":
                    Ocorrencia = "CO - VALOR DE OUTRAS ENTIDADES INVÁLIDO";
                    break;
                case "CP":
                    Ocorrencia = "CP - CONFIRMAÇÃO DE OP CUMPRIDA";
                    break;
                case "CQ":
                    Ocorrencia = "CQ - SOMA DAS FATURAS DIFERE DO PAGAMENTO";
                    break;
                case "CR":
                    Ocorrencia = "CR - VALOR DO CSLL INVÁLIDO";
                    break;
                case "CS":
                    Ocorrencia = "CS - DATA DE VENCIMENTO DA FATURA INVÁLIDA";
                    break;
                case "DA":
                    Ocorrencia = "DA - NÚMERO DE DEPEND. SALÁRIO FAMILIA INVALIDO";
                    break;
                case "DB":
                    Ocorrencia = "DB - NÚMERO DE HORAS SEMANAIS INVÁLIDO";
                    break;
                case "DC":
                    Ocorrencia = "DC - SALÁRIO DE CONTRIBUIÇÃO INSS INVÁLIDO";
                    break;
                case "DD":
                    Ocorrencia = "DD - SALÁRIO DE CONTRIBUIÇÃO FGTS INVÁLIDO";
                    break;
                case "DE":
                    Ocorrencia = "DE - VALOR TOTAL DOS PROVENTOS INVÁLIDO";
                    break;
                case "DF":
                    Ocorrencia = "DF - VALOR TOTAL DOS DESCONTOS INVÁLIDO";
                    break;
                case "DG":
                    Ocorrencia = "DG - VALOR LÍQUIDO NÃO NUMÉRICO";
                    break;
                case "DH":
                    Ocorrencia = "DH - VALOR LIQ. INFORMADO DIFERE DO CALCULADO";
                    break;
                case "DI":
                    Ocorrencia = "DI - VALOR DO SALÁRIO-BASE INVÁLIDO";
                    break;
                case "DJ":
                    Ocorrencia = "DJ - BASE DE CÁLCULO IRRF INVÁLIDA";
                    break;
                case "DK":
                    Ocorrencia = "DK - BASE DE CÁLCULO FGTS INVÁLIDA";
                    break;
                case "DL":
                    Ocorrencia = "DL - FORMA DE PAGAMENTO INCOMPATÍVEL COM HOLERITE";
                    break;
                case "DM":
                    Ocorrencia = "DM - E-MAIL DO FAVORECIDO INVÁLIDO";
                    break;
                case "DV":
                    Ocorrencia = "DV - DOC / TED DEVOLVIDO PELO BANCO FAVORECIDO";
                    break;
                case "D0":
                    Ocorrencia = "D0 - FINALIDADE DO HOLERITE INVÁLIDA";
                    break;
                case "D1":
                    Ocorrencia = "D1 - MÊS DE COMPETENCIA DO HOLERITE INVÁLIDA";
                    break;
                case "D2":
                    Ocorrencia = "D2 - DIA DA COMPETENCIA DO HOLETITE INVÁLIDA";
                    break;
                case "D3":
                    Ocorrencia = "D3 - CENTRO DE CUSTO INVÁLIDO";
                    break;
                case "D4":
                    Ocorrencia = "D4 - CAMPO NUMÉRICO DA FUNCIONAL INVÁLIDO";
                    break;
                case "D5":
                    Ocorrencia = "D5 - DATA INÍCIO DE FÉRIAS NÃO NUMÉRICA";
                    break;
                case "D6":
                    Ocorrencia = "D6 - DATA INÍCIO DE FÉRIAS INCONSISTENTE";
                    break;
                case "D7":
                    Ocorrencia = "D7 - DATA FIM DE FÉRIAS NÃO NUMÉRICO";
                    break;
                case "D8":
                    Ocorrencia = "D8 - DATA FIM DE FÉRIAS INCONSISTENTE";
                    break;
                case "D9":
                    Ocorrencia = "D9 - NÚMERO DE DEPENDENTES IR INVÁLIDO";
                    break;
                case "EM":
                    Ocorrencia = "EM - CONFIRMAÇÃO DE OP EMITIDA";
                    break;
                case "EX":
                    Ocorrencia = "EX - DEVOLUÇÃO DE OP NÃO SACADA PELO FAVORECIDO";
                    break;
                case "E0":
                    Ocorrencia = "E0 - TIPO DE MOVIMENTO HOLERITE INVÁLIDO";
                    break;
                case "E1":
                    Ocorrencia = "E1 - VALOR 01 DO HOLERITE / INFORME INVÁLIDO";
                    break;
                case "E2":
                    Ocorrencia = "E2 - VALOR 02 DO HOLERITE / INFORME INVÁLIDO";
                    break;
                case "E3":
                    Ocorrencia = "E3 - VALOR 03 DO HOLERITE / INFORME INVÁLIDO";
                    break;
                case "E4":
                    Ocorrencia = "E4 - VALOR 04 DO HOLERITE / INFORME INVÁLIDO";
                    break;
                case "FC":
                    Ocorrencia = "FC - PAGAMENTO EFETUADO ATRAVÉS DE FINANCIAMENTO COMPROR";
                    break;
                case "FD":
                    Ocorrencia = "FD - PAGAMENTO EFETUADO ATRAVÉS DE FINANCIAMENTO DESCOMPROR";
                    break;
                case "HA":
                    Ocorrencia = "HA - ERRO NO HEADER DE ARQUIVO";
                    break;
                case "HM":
                    Ocorrencia = "HM - ERRO NO HEADER DE LOTE";
                    break;
                case "IB":
                    Ocorrencia = "IB - VALOR DO DOCUMENTO INVÁLIDO";
                    break;
                case "IC":
                    Ocorrencia = "IC - VALOR DO ABATIMENTO INVÁLIDO";
                    break;
                case "ID":
                    Ocorrencia = "ID - VALOR DO DESCONTO INVÁLIDO";
                    break;
                case "IE":
                    Ocorrencia = "IE - VALOR DA MORA INVÁLIDO";
                    break;
                case "IF":
                    Ocorrencia = "IF - VALOR DA MULTA INVÁLIDO";
                    break;
                case "IG":
                    Ocorrencia = "IG - VALOR DA DEDUÇÃO INVÁLIDO";
                    break;
                case "IH":
                    Ocorrencia = "IH - VALOR DO ACRÉSCIMO INVÁLIDO";
                    break;
                case "II":
                    Ocorrencia = "II - DATA DE VENCIMENTO INVÁLIDA";
                    break;
                case "IJ":
                    Ocorrencia = "IJ - COMPETÊNCIA / PERÍODO REFERÊNCIA / PARCELA INVÁLIDA";
                    break;
                case "IK":
                    Ocorrencia = "IK - TRIBUTO NÃO LIQUIDÁVEL VIA SISPAG OU NÃO CONVENIADO COM ITAÚ";
                    break;
                case "IL":
                    Ocorrencia = "IL - CÓDIGO DE PAGAMENTO / EMPRESA /RECEITA INVÁLIDO";
                    break;
                case "IM":
                    Ocorrencia = "IM - TIPO X FORMA NÃO COMPATÍVEL";
                    break;
                case "IN":
                    Ocorrencia = "IN - BANCO/AGENCIA NÃO CADASTRADOS";
                    break;
                case "IO":
                    Ocorrencia = "IO - DAC / VALOR / COMPETÊNCIA / IDENTIFICADOR DO LACRE INVÁLIDO";
                    break;
                case "IP":
                    Ocorrencia = "IP - DAC DO CÓDIGO DE BARRAS INVÁLIDO";
                    break;
                case "IQ":
                    Ocorrencia = "IQ - DÍVIDA ATIVA OU NÚMERO DE ETIQUETA INVÁLIDO";
                    break;
                case "IR":
                    Ocorrencia = "IR - PAGAMENTO ALTERADO";
                    break;
                case "IS":
                    Ocorrencia = "IS - CONCESSIONÁRIA NÃO CONVENIADA COM ITAÚ";
                    break;
                case "IT":
                    Ocorrencia = "IT - VALOR DO TRIBUTO INVÁLIDO";
                    break;
                case "IU":
                    Ocorrencia = "IU - VALOR DA RECEITA BRUTA ACUMULADA INVÁLIDO";
                    break;
                case "IV":
                    Ocorrencia = "IV - NÚMERO DO DOCUMENTO ORIGEM / REFERÊNCIA INVÁLIDO";
                    break;
                case "IX":
                    Ocorrencia = "IX - CÓDIGO DO PRODUTO INVÁLIDO";
                    break;
                case "LA":
                    Ocorrencia = "LA - DATA DE PAGAMENTO DE UM LOTE ALTERADA";
                    break;
                case "LC":
                    Ocorrencia = "LC - LOTE DE PAGAMENTOS CANCELADO";
                    break;
                case "NA":
                    Ocorrencia = "NA - PAGAMENTO CANCELADO POR FALTA DE AUTORIZAÇÃO";
                    break;
                case "NB":
                    Ocorrencia = "NB - IDENTIFICAÇÃO DO TRIBUTO INVÁLIDA";
                    break;
                case "NC":
                    Ocorrencia = "NC - EXERCÍCIO (ANO BASE) INVÁLIDO";
                    break;
                case "ND":
                    Ocorrencia = "ND - CÓDIGO RENAVAM NÃO ENCONTRADO/INVÁLIDO";
                    break;
                case "NE":
                    Ocorrencia = "NE - UF INVÁLIDA";
                    break;
                case "NF":
                    Ocorrencia = "NF - CÓDIGO DO MUNICÍPIO INVÁLIDO";
                    break;
                case "NG":
                    Ocorrencia = "NG - PLACA INVÁLIDA";
                    break;
                case "NH":
                    Ocorrencia = "NH - OPÇÃO/PARCELA DE PAGAMENTO INVÁLIDA";
                    break;
                case "NI":
                    Ocorrencia = "NI - TRIBUTO JÁ FOI PAGO OU ESTÁ VENCIDO";
                    break;
                case "NR":
                    Ocorrencia = "NR - OPERAÇÃO NÃO REALIZADA";
                    break;
                case "PD":
                    Ocorrencia = "PD - AQUISIÇÃO CONFIRMADA (EQUIVALE A OCORRÊNCIA 02 NO LAYOUT DE RISCO SACADO)";
                    break;
                case "RJ":
                    Ocorrencia = "RJ - REGISTRO REJEITADO";
                    break;
                case "RS":
                    Ocorrencia =
                        "RS - PAGAMENTO DISPONÍVEL PARA ANTECIPAÇÃO NO RISCO SACADO – MODALIDADE RISCO SACADO PÓS AUTORIZADO";
                    break;
                case "SS":
                    Ocorrencia = "SS - PAGAMENTO CANCELADO POR INSUFICIÊNCIA DE SALDO/LIMITE DIÁRIO DE PAGTO";
                    break;
                case "TA":
                    Ocorrencia = "TA - LOTE NÃO ACEITO - TOTAIS DO LOTE COM DIFERENÇA";
                    break;
                case "TI":
                    Ocorrencia = "TI - TITULARIDADE INVÁLIDA";
                    break;
                case "X1":
                    Ocorrencia = "X1 - FORMA INCOMPATÍVEL COM LAYOUT 010";
                    break;
                case "X2":
                    Ocorrencia = "X2 - NÚMERO DA NOTA FISCAL INVÁLIDO";
                    break;
                case "X3":
                    Ocorrencia = "X3 - IDENTIFICADOR DE NF/CNPJ INVÁLIDO";
                    break;
                case "X4":
                    Ocorrencia = "X4 - FORMA 32 INVÁLIDA";
                    break;
                default:
                    Ocorrencia = codigoOcorrencia + " - Ocorrência não cadastrada.";
                    break;
            }

            return Ocorrencia.ToUpper();
        }

    }
}
