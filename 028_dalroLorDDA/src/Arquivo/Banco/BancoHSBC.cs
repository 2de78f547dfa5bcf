/*
 * Builds fixed-width CNAB 240 payment remittance text for bank code 399 and parses its return
 * files into segment objects. gerarRemessa writes the file header, then up to two batches: an A
 * batch of transfers, each with an optional B line, and a J batch of barcode payments, each with
 * an optional extra complement line. It ends with the file trailer. The batch and record
 * numbering, and the running totals the trailers print, live in instance counters that the line
 * builders update in call order, so one instance should generate one file. lerRetorno sorts return
 * lines by segment letter and hands them to carregarRetornoA and carregarRetornoJ, which map
 * column offsets back into objects and translate status codes through setOcorrencia.
 */
using System;
using System.Collections.Generic;
using dalroLor_DDA.Entidade;
using dalroLor_DDA.Interfaces;
using dalroLor_DDA.ContaBancaria;
using dalroLor_DDA.ServicosBancarios.Segmento_A;
using dalroLor_DDA.ServicosBancarios.Segmento_B;
using dalroLor_DDA.ServicosBancarios.Segmento_J;
using Segmento_A = dalroLor_DDA.ServicosBancarios.Segmento_A;
using Segmento_J = dalroLor_DDA.ServicosBancarios.Segmento_J;

namespace dalroLor_DDA.Arquivo.Banco
{
    /// <summary>
    /// Implements IBanco for bank 399. Remittance methods read and update the protected counters
    /// below, and return parsing fills the public list fields, so both kinds of work leave state on
    /// the instance.
    /// </summary>
    public class BancoHSBC : IBanco
    {
        /// <summary>
        /// Bank code written as the first three characters of every generated line. It is also
        /// compared with the beneficiary bank to decide whether a transfer gets a Segment B line.
        /// </summary>
        protected const string NrBanco = "399";
        /// <summary>
        /// Raw return lines collected by lerRetorno, split by the character at index 13. They are
        /// appended to and never cleared in the shown code, so they hold the lines from every
        /// lerRetorno call made on this instance.
        /// </summary>
        public List<string> lstSegmentoA = new List<string>();
        public List<string> lstSegmentoJ = new List<string>();


        /// <summary>
        /// Parsed return records. They are set by the constructors or by lerRetorno, and stay null
        /// when neither has supplied them.
        /// </summary>
        private List<clsSegmentoA> _listaSegmentoA;
        private List<clsSegmentoJ> _listaSegmentoJ;

        public List<clsSegmentoA> listaSegmentoA
        {
            get { return _listaSegmentoA; }
            set { _listaSegmentoA = value; }
        }
        public List<clsSegmentoJ> listaSegmentoJ
        {
            get { return _listaSegmentoJ; }
            set { _listaSegmentoJ = value; }
        }
        /// <summary>
        /// Batch number written into the lot field of header, detail and batch trailer lines.
        /// gerarRemessa increments it before each non-empty batch and nothing here resets it, so a
        /// second gerarRemessa call on the same instance continues from the previous value.
        /// </summary>
        protected int NrLote;
        /// <summary>
        /// Count of batches written. linhaTrailerArquivo prints it and uses it to count two lines
        /// (header and trailer) per batch.
        /// </summary>
        protected int NrTotalLotes;
        /// <summary>
        /// Detail-line sequence within the current batch. It is reset to 0 at the start of each
        /// detail builder, raised for each A, B and J line, and reused by linhaTrailerLote as the
        /// batch record count.
        /// </summary>
        protected int NrRegistro;
        /// <summary>
        /// Detail lines accumulated across all batches: each detail builder adds its final
        /// NrRegistro. The file trailer adds the header and trailer lines on top of this count.
        /// </summary>
        protected int NrTotalRegistros;
        /// <summary>
        /// Sum of payment values for the current batch. It is reset by linhaDetalheSegmentoA and
        /// linhaDetalheSegmentoJ and printed by linhaTrailerLote, so the batch trailer must be
        /// built right after its own detail lines.
        /// </summary>
        protected double VlTotalPagamentos;
        /// <summary>
        /// Formatting helper. Preencher receives each field value and its layout width, and the
        /// parsers use convertToDate, convertToDouble and convertToCpfCnpj.
        /// </summary>
        protected Utilidades.clsUtils util = new Utilidades.clsUtils();
        /// <summary>
        /// Working copies of the file header and batch header parts. linhaHeaderArquivo and
        /// linhaLote replace them with the objects taken from the header passed in, then override
        /// the fixed fields before writing.
        /// </summary>
        protected Layout.ControleServico.clsControle controleArquivo = new Layout.ControleServico.clsControle();
        protected clsEmpresa empresaArquivo = new clsEmpresa();
        protected clsConta conta = new ContaBancaria.clsConta();
        protected Layout.HeaderArquivo.clsInformacaoDoArquivo infoArquivo = new Layout.HeaderArquivo.clsInformacaoDoArquivo();
        protected Layout.ControleServico.clsControle controleLote = new Layout.ControleServico.clsControle();
        protected Layout.HeaderLote.clsServicoLote servicoLote = new Layout.HeaderLote.clsServicoLote();
        protected clsEmpresa dadosEmpresa = new clsEmpresa();
        protected clsConta contaEmpresa = new ContaBancaria.clsConta();
        protected clsEndereco enderecoEmpresa = new clsEndereco();
        protected Layout.TrailerLote.clsTrailerDoLote trailerLote = new Layout.TrailerLote.clsTrailerDoLote();
        protected Layout.TrailerArquivo.clsTrailerDoArquivo trailerArquivo = new Layout.TrailerArquivo.clsTrailerDoArquivo();
        protected int layoutLote = 42;

        /// <summary>
        /// A parameterless instance leaves both parsed lists null. The other constructors create
        /// only the list for the segment types they receive.
        /// </summary>
        public BancoHSBC() { }
        /// <summary>
        /// Starts listaSegmentoA with one record. listaSegmentoJ stays null.
        /// </summary>
        public BancoHSBC(clsSegmentoA segA) { listaSegmentoA = new List<clsSegmentoA>(); listaSegmentoA.Add(segA); }
        /// <summary>
        /// Starts listaSegmentoJ with one record. listaSegmentoA stays null.
        /// </summary>
        public BancoHSBC(Segmento_J.clsSegmentoJ segJ) { listaSegmentoJ = new List<clsSegmentoJ>(); listaSegmentoJ.Add(segJ); }
        /// <summary>
        /// Creates both lists, each holding the single record passed for it.
        /// </summary>
        public BancoHSBC(clsSegmentoA segA, Segmento_J.clsSegmentoJ segJ) { listaSegmentoA = new List<clsSegmentoA>(); listaSegmentoJ = new List<clsSegmentoJ>(); listaSegmentoA.Add(segA); listaSegmentoJ.Add(segJ); }
        ~BancoHSBC() { }

        /// <summary>
        /// Concatenates the remittance file in the required order: file header, A batch (header,
        /// details, trailer), J batch (header, details, trailer), then file trailer. Each part
        /// reads counters left by the one before it, so the order cannot be rearranged. LoteA and
        /// LoteJ must both be non-null, because their Transacoes counts are read even when only one
        /// batch has content. Any failure is rethrown as a general generation error that wraps the
        /// original.
        /// </summary>
        public string gerarRemessa
                        (
                            Layout.HeaderArquivo.clsHeaderDoArquivo headerArquivo,
                            clsLoteA LoteA,
                            Segmento_J.clsLoteJ LoteJ,
                            Layout.TrailerArquivo.clsTrailerDoArquivo trailerArquivo
                        )
        {
            string retorno = "";

            try
            {
                // When both batches are empty the result is an empty string with no header or
                // trailer, and no counter changes.
                if (LoteA.Transacoes.Count > 0 || LoteJ.Transacoes.Count > 0)
                {
                    // The file header is written once per file, before any batch, and its fields
                    // come only from headerArquivo.
                    retorno += linhaHeaderArquivo(headerArquivo) + Environment.NewLine;

                    if (LoteA.Transacoes.Count > 0)
                    {
                        // NrLote is raised before the batch header so that the header, the details
                        // and the batch trailer all carry the same lot number. With both batches
                        // present, A is lot 1 and J is lot 2.
                        NrLote++; // incrementa o lote.
                        retorno += linhaLote(LoteA.headerLote) + Environment.NewLine;
                        retorno += linhaDetalheSegmentoA(LoteA.Transacoes);
                        retorno += linhaTrailerLote(LoteA.trailerLote) + Environment.NewLine;
                        NrTotalLotes++;
                    }
                    if (LoteJ.Transacoes.Count > 0)
                    {
                        NrLote++; // incrementa o lote.
                        retorno += linhaLote(LoteJ.headerLote) + Environment.NewLine;
                        retorno += linhaDetalheSegmentoJ(LoteJ.Transacoes);
                        retorno += linhaTrailerLote(LoteJ.trailerLote) + Environment.NewLine;
                        NrTotalLotes++;
                    }

                    // Runs after all batches so that NrTotalLotes and NrTotalRegistros are
                    // complete. The fields it writes come from those counters, not from the
                    // trailer object passed in.
                    retorno += linhaTrailerArquivo(trailerArquivo) + Environment.NewLine;
                }
                return retorno;
            }
            catch (Exception ex) { throw new Exception("Ocorreu um erro durante a geração da remessa.", ex); }
        }

        /// <summary>
        /// Sets the fixed file-control values (this bank code, lot 0, record type 0, blank filler)
        /// on the given object and returns that same object. These are the values
        /// linhaHeaderArquivo applies inline.
        /// </summary>
        public Layout.ControleServico.clsControle setControleArquivo(Layout.ControleServico.clsControle controle)
        {
            try
            {
                controle.NrBanco = NrBanco;
                controle.Lote = 0;
                controle.Registro = 0;
                controle.CNAB = "";
                return controle;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante os ajustes da informações do controle do arquivo.", ex);
            }
        }

        /// <summary>
        /// Builds the single file header line from the caller's header. The bank code, lot 0,
        /// record type 0, layout 81 and density 1600 are forced regardless of what the caller
        /// filled in. The caller supplies company, account and file information such as type, date
        /// and time.
        /// </summary>
        public string linhaHeaderArquivo(Layout.HeaderArquivo.clsHeaderDoArquivo headerArquivo)
        {
            // The instance fields are overwritten on every call, so they always reflect the last
            // header formatted.
            controleArquivo = headerArquivo.Controle;
            controleArquivo.NrBanco = NrBanco;
            controleArquivo.Lote = 0;
            controleArquivo.Registro = 0;
            controleArquivo.CNAB = "";
            
            empresaArquivo = headerArquivo.Empresa;

            conta = headerArquivo.Conta;

            infoArquivo = headerArquivo.InfoArquivo;
            // Overrides any layout version the caller set.
            infoArquivo.LayoutArquivo = 81; // Padrão do FEBRABAN

            try
            {
                string retorno = "";
                // Set inside the try, after the layout override, and always written as 1600 in a
                // 5-wide field.
                infoArquivo.Densidade = 1600;
                // Fields are appended in layout order with the widths given here: 3, 4, 1, 9, 1,
                // 14, 6, 14, 5, 1, 12, 1, 1, 30, 30, 10, 1, 8, 6, 6, 3, 5, 3, 3, 14 and 49, which
                // add up to 240 positions. Changing any width shifts every later field.
                retorno += util.Preencher(controleArquivo.NrBanco, 3, false, false);
                retorno += util.Preencher(controleArquivo.Lote, 4, false, false);
                retorno += util.Preencher(controleArquivo.Registro, 1, false, false);
                retorno += util.Preencher(controleArquivo.CNAB, 9, false, true);
                retorno += util.Preencher(empresaArquivo.TipoInscricao, 1, false, false);
                retorno += util.Preencher(empresaArquivo.NrCpfCnpj, 14, false, false);
                retorno += util.Preencher(empresaArquivo.NrConvenio, 6, false, false);
                retorno += util.Preencher(empresaArquivo.CNAB, 14, false, true);
                retorno += util.Preencher(conta.NrAgencia, 5, false, false);             // Campo agência
                retorno += util.Preencher(empresaArquivo.CNAB, 1, false, true);          // A agência deve ser sem o dígito verificador e deve ser completada com zeros a esquerda.
                retorno += util.Preencher(conta.NrConta, 12, false, false);              // Campos de conta com 13 dígitos. Os 12 digitos sem o dígito verificador devem 
                retorno += util.Preencher(conta.DVConta, 1, false, true);                // ser completados com zeros a esquerda. O DV deve ser informado separadamente.
                retorno += util.Preencher(conta.CNAB, 1, false, true);                   // Se não existir o dígito verificador DV, preencher com espaços.
                retorno += util.Preencher(empresaArquivo.Nome, 30, false, true);
                retorno += util.Preencher(conta.NomeBanco, 30, false, true);
                retorno += util.Preencher(empresaArquivo.CNAB, 10, false, true);
                retorno += util.Preencher(infoArquivo.TipoDoArquivo, 1, false, false); // 1 - remessa, 2 - retorno.
                retorno += util.Preencher(infoArquivo.DataGeracao, 8, false, false);
                retorno += util.Preencher(infoArquivo.HoraGeracao, 6, false, false);
                // The file sequence number is always the literal "1", in a 6-wide field, whatever
                // the number of files sent.
                retorno += util.Preencher("1", 6, false, false);
                retorno += util.Preencher(infoArquivo.LayoutArquivo, 3, false, false);
                retorno += util.Preencher(infoArquivo.Densidade, 5, false, false);
                retorno += util.Preencher(infoArquivo.Aplicacao, 3, false, true);
                retorno += util.Preencher(infoArquivo.IdentificaAno2000, 3, false, true);
                retorno += util.Preencher(infoArquivo.ControleCPG, 14, false, true);
                retorno += util.Preencher(infoArquivo.CNAB, 49, false, true);
                return retorno;
            }
            catch (Exception ex) { throw new Exception("Erro durante a inserção da linha header do arquivo. " + ex.Message); }
        }

        /// <summary>
        /// Sets bank code, the current NrLote and record type 1 on the given batch control object
        /// and returns it. It must run after NrLote has been incremented for the batch.
        /// </summary>
        public Layout.ControleServico.clsControle setControleLote(Layout.ControleServico.clsControle controleLote)
        {
            try
            {
                controleLote.NrBanco = NrBanco;
                controleLote.Lote = NrLote;
                controleLote.Registro = 1;
                return controleLote;
            }
            catch (Exception ex) { throw new Exception("Erro durante o ajuste do Controle do Lote.", ex); }
        }

        /// <summary>
        /// Fixed batch service values: service type 20, layout 40, operation "C", blank filler. The
        /// same object is returned.
        /// </summary>
        public Layout.HeaderLote.clsServicoLote setServicoLote(Layout.HeaderLote.clsServicoLote servicoLote)
        {
            try
            {
                servicoLote.TipoServico = 20; // Pagamentos em geral
                servicoLote.LayoutLote = 40;
                servicoLote.TipoOperacao = "C";
                servicoLote.CNAB = "";
                return servicoLote;
            }
            catch (Exception ex) { throw new Exception("Erro durante o ajuste do Serviço do Lote.", ex); }
        }

        /// <summary>
        /// Builds one batch header line. It forces bank, current NrLote, record type 1, operation
        /// "C" and batch layout 40, and takes payment type, payment form, company, account and
        /// address from headerLote. gerarRemessa calls it after incrementing NrLote.
        /// </summary>
        public string linhaLote(Layout.HeaderLote.clsHeaderDoLote headerLote)
        {
            // NrLote must already hold this batch's number. Otherwise the header would carry the
            // previous lot.
            controleLote = headerLote.Controle;
            controleLote.NrBanco = NrBanco;
            controleLote.Lote = NrLote;
            controleLote.Registro = 1;

            servicoLote = headerLote.ServicoLote;
            // TipoServico is set here but is not among the fields written below. TipoPagamento and
            // FormaPagamento are written as received.
            servicoLote.TipoServico = 20; // Pagamentos em geral
            servicoLote.LayoutLote = 40;
            servicoLote.TipoOperacao = "C";
            servicoLote.CNAB = "";

            dadosEmpresa = headerLote.Empresa;

            contaEmpresa = headerLote.Conta;

            enderecoEmpresa = headerLote.Endereco;

            string retorno = "";

            try
            {
                // Widths 3, 4, 1, 1, 2, 2, 3, 1, 1, 14, 6, 14, 5, 1, 12, 1, 1, 30, 40, 30, 5, 15,
                // 20, 8, 2, 1 and 17 add up to 240, the same length as the file header.
                retorno += util.Preencher(controleLote.NrBanco, 3, false, false);
                retorno += util.Preencher(controleLote.Lote, 4, false, false);
                retorno += util.Preencher(controleLote.Registro, 1, false, false);
                retorno += util.Preencher(servicoLote.TipoOperacao, 1, false, true);
                retorno += util.Preencher(servicoLote.TipoPagamento, 2, false, false);
                retorno += util.Preencher(servicoLote.FormaPagamento, 2, false, false);
                retorno += util.Preencher(servicoLote.LayoutLote, 3, false, false);
                retorno += util.Preencher(servicoLote.CNAB, 1, false, true);
                retorno += util.Preencher(dadosEmpresa.TipoInscricao, 1, false, false);
                retorno += util.Preencher(dadosEmpresa.NrCpfCnpj, 14, false, false);
                retorno += util.Preencher(dadosEmpresa.NrConvenio, 6, false, false);
                retorno += util.Preencher(dadosEmpresa.CNAB, 14, false, true);               // O CNAB é todo o segmento de 14 posições caso não utilize mais nada vazio
                retorno += util.Preencher(contaEmpresa.NrAgencia, 5, false, false);          // Campos de agencia e conta devem ser apenas números
                retorno += util.Preencher(contaEmpresa.CNAB, 1, false, true);                // collocar espaco se não existir o DV da agencia
                retorno += util.Preencher(contaEmpresa.NrConta, 12, false, false);           // máximo 12 posições contando o digito verificador.
                retorno += util.Preencher(contaEmpresa.DVConta, 1, false, true);
                retorno += util.Preencher(contaEmpresa.CNAB, 1, false, true);                // Se não existir preencher com espaços
                retorno += util.Preencher(dadosEmpresa.Nome, 30, false, true);
                retorno += util.Preencher(dadosEmpresa.Informacao, 40, false, true);
                retorno += util.Preencher(enderecoEmpresa.Logradouro, 30, false, true);
                retorno += util.Preencher(enderecoEmpresa.Numero, 5, false, false);
                retorno += util.Preencher(enderecoEmpresa.Complemento, 15, false, true);
                retorno += util.Preencher(enderecoEmpresa.Cidade, 20, false, true);
                retorno += util.Preencher(enderecoEmpresa.CEP, 8, false, false);
                retorno += util.Preencher(enderecoEmpresa.UF, 2, false, true);
                retorno += util.Preencher("N", 1, false, true);                              // header do lote sempre enviar "N"
                retorno += util.Preencher(dadosEmpresa.Ocorrencia, 17, false, true);
                return retorno;
            }
            catch (Exception ex) { throw new Exception("Erro durante a inserção da linha header do lote.", ex); }
        }

        /// <summary>
        /// Writes one A line per transfer, followed by a B line when the transfer has a complement
        /// and goes to another bank. It numbers the lines sequentially in NrRegistro, totals
        /// ValorPagamento for the batch trailer, and adds the line count to NrTotalRegistros. The
        /// control and service values are built here and assigned onto each transaction before its
        /// fields are read back for writing.
        /// </summary>
        public string linhaDetalheSegmentoA(List<Segmento_A.clsListaA> lstSegmento)
        {
            Layout.ControleServico.clsControle   controleA  = new Layout.ControleServico.clsControle();
            Layout.ControleServico.clsServico    servicoA   = new Layout.ControleServico.clsServico();
            string retorno = "";
            string linhaSegmento = "";

            // Starting both counters at zero makes the numbering and the value total per batch. An
            // empty list therefore writes nothing, leaves NrRegistro at 0 and adds 0 to the file
            // total.
            NrRegistro = 0;
            VlTotalPagamentos = 0;

            try
            {
                foreach (Segmento_A.clsListaA transacao in lstSegmento)
                {
                    linhaSegmento = "";

                    NrRegistro++; // incrementa o registro do arquivo.

                    #region carregar controles
                    // Record type 3 marks detail lines. The lot comes from NrLote, so this method
                    // must run after the batch header.
                    controleA.NrBanco = NrBanco;
                    controleA.Lote = NrLote;
                    controleA.Registro = 3;

                    servicoA.NrRegistro = NrRegistro;
                    servicoA.TipoMovimento = 0;
                    servicoA.CodigoMovimento = 0;
                    servicoA.Segmento = "A";

                    transacao.Transacao.Controle    = controleA;
                    transacao.Transacao.Servico     = servicoA;
                    #endregion

                    #region criar linha Segmento A
                    // The A line widths, 3, 4, 1, 5, 1, 1, 2, 3, 3, 5, 1, 12, 1, 1, 30, 20, 8, 3,
                    // 17, 13, 1, 30, 12, 40, 2, 5, 2, 3, 1 and 10, add up to 240. The 13-wide
                    // payment value ends at column 134, which carregarRetornoA relies on when it
                    // reads the return.
                    linhaSegmento += util.Preencher(transacao.Transacao.Controle.NrBanco, 3, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.Controle.Lote, 4, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.Controle.Registro, 1, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.Servico.NrRegistro, 5, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.Servico.Segmento, 1, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.Servico.TipoMovimento, 1, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.Servico.CodigoMovimento, 2, false, false);
                    // The clearing house code is the only field here passed with true as the third
                    // Preencher argument.
                    linhaSegmento += util.Preencher(transacao.Transacao.ContaFavorecido.CamaraCentralizadora, 3, true, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.ContaFavorecido.NrBanco, 3, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.ContaFavorecido.NrAgencia, 5, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.ContaFavorecido.DVAgencia, 1, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.ContaFavorecido.NrConta, 12, false, false);          // 13 posições é o máximo tanto para conta como para DV
                    linhaSegmento += util.Preencher(transacao.Transacao.ContaFavorecido.DVConta, 1, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.ContaFavorecido.DVAgConta, 1, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.Favorecido.Nome, 30, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.Credito.SeuNumero, 20, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.Credito.DataPagamento, 8, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.Credito.TipoMoeda, 3, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.Credito.CNAB, 17, false, true);
                    // ValorPagamento is both written to the line and added to VlTotalPagamentos
                    // just below, so the batch trailer total matches the sum of the A lines.
                    linhaSegmento += util.Preencher(transacao.Transacao.Credito.ValorPagamento, 13, false, false);
                    linhaSegmento += util.Preencher("N", 1, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.Credito.CNAB, 30, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.Credito.CNAB, 12, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.Informacao, 40, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.CodigoFinalidadeDOC, 2, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.CodigoFinalidadeTED, 5, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.CodigoFinalidadeComplementar, 2, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.CNAB, 3, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.Aviso, 1, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.Ocorrencia, 10, false, true);
                    #endregion

                    // VlTotalPagamentos is reset at the start of each batch, so the batch trailer
                    // carries only this batch's values.
                    VlTotalPagamentos += transacao.Transacao.Credito.ValorPagamento;                     
                    retorno += linhaSegmento + Environment.NewLine;

                    #region criar linha Segmento B
                    // The bank comparison is a string comparison against "399". A transfer within
                    // the same bank, or one without a complement, produces no B line and does not
                    // advance NrRegistro.
                    if (transacao.Complemento != null  && transacao.Transacao.ContaFavorecido.NrBanco != NrBanco)  //valida somente para DOC e TED com outro banco
                    {
                        linhaSegmento = "";

                        #region carregar controles
                        controleA.NrBanco = NrBanco;
                        controleA.Lote = NrLote;
                        controleA.Registro = 3;

                        // Segment B takes the next sequence number after its Segment A, so the
                        // B line is included in NrTotalRegistros.
                        NrRegistro++;
                        servicoA.NrRegistro = NrRegistro;
                        servicoA.TipoMovimento = 0;
                        servicoA.CodigoMovimento = 0;
                        servicoA.Segmento = "B";

                        transacao.Complemento.Controle = controleA;
                        transacao.Complemento.Servico = servicoA;

                        #endregion

                        #region criar linha Segmento B
                        linhaSegmento += util.Preencher(transacao.Complemento.Controle.NrBanco, 3, false, false);
                        linhaSegmento += util.Preencher(transacao.Complemento.Controle.Lote, 4, false, false);
                        linhaSegmento += util.Preencher(transacao.Complemento.Controle.Registro, 1, false, false);
                        linhaSegmento += util.Preencher(transacao.Complemento.Servico.NrRegistro, 5, false, false);
                        linhaSegmento += util.Preencher(transacao.Complemento.Servico.Segmento, 1, false, true);
                        linhaSegmento += util.Preencher(transacao.Complemento.CNAB, 3, false, true);
                        linhaSegmento += util.Preencher(transacao.Complemento.DadosFavorecido.TipoInscricao, 1, false, false);
                        linhaSegmento += util.Preencher(transacao.Complemento.DadosFavorecido.NrCpfCnpj, 14, false, false);
                        linhaSegmento += util.Preencher(transacao.Complemento.EnderecoFavorecido.Logradouro, 30, false, true);
                        linhaSegmento += util.Preencher(transacao.Complemento.EnderecoFavorecido.Numero, 5, false, true);
                        linhaSegmento += util.Preencher(transacao.Complemento.EnderecoFavorecido.Complemento, 15, false, true); // Campo Enviado em branco
                        linhaSegmento += util.Preencher(transacao.Complemento.EnderecoFavorecido.Bairro, 15, false, true);
                        linhaSegmento += util.Preencher(transacao.Complemento.EnderecoFavorecido.Cidade, 20, false, true);
                        linhaSegmento += util.Preencher(transacao.Complemento.EnderecoFavorecido.CEP, 8, false, false);
                        linhaSegmento += util.Preencher(transacao.Complemento.EnderecoFavorecido.UF, 2, false, false);
                        linhaSegmento += util.Preencher(transacao.Complemento.CNAB, 8, false, true);
                        linhaSegmento += util.Preencher(transacao.Complemento.IdentificacaoDoBancoISPB, 15, false, false);
                        #endregion

                        retorno += linhaSegmento + Environment.NewLine;
                    }
                }
                #endregion
                // Example: three transfers, two of them to other banks with complements, produce
                // five lines, so NrRegistro ends at 5 and NrTotalRegistros grows by 5.
                NrTotalRegistros += NrRegistro;
                return retorno;
            }
            catch (Exception ex) { throw new Exception("Erro durante a inserção da linha do Segmento A.", ex); }
        }

        /// <summary>
        /// Writes standalone B lines from a list of B segments, numbered from 1 with record type 3
        /// under the current NrLote. It adds its count to NrTotalRegistros but leaves
        /// VlTotalPagamentos unchanged. gerarRemessa does not call it; the B lines it emits come
        /// from linhaDetalheSegmentoA.
        /// </summary>
        public string linhaDetalheSegmentoB(List<clsSegmentoB> lstSegmento)
        {
            Layout.ControleServico.clsControle controleB = new Layout.ControleServico.clsControle();
            Layout.ControleServico.clsServico  servicoB  = new Layout.ControleServico.clsServico();
            string retorno = "";
            string segmentoLinha = "";
            // Resetting NrRegistro restarts the sequence. If this runs between the A details and
            // linhaTrailerLote, the batch trailer count becomes this method's count.
            NrRegistro = 0;

            try
            {
                foreach (clsSegmentoB segmento in lstSegmento)
                {
                    segmentoLinha = "";
                    NrRegistro++; // incrementa o registro do arquivo.

                    #region carregar controles
                    controleB.NrBanco = NrBanco;
                    controleB.Lote = NrLote;
                    controleB.Registro = 3;

                    servicoB.NrRegistro = NrRegistro;
                    servicoB.TipoMovimento = 0;
                    servicoB.CodigoMovimento = 0;
                    servicoB.Segmento = "B";

                    segmento.Controle = controleB;
                    segmento.Servico = servicoB;

                    #endregion

                    #region criar linha Segmento
                    segmentoLinha += util.Preencher(segmento.Controle.NrBanco, 3, false, false);
                    segmentoLinha += util.Preencher(segmento.Controle.Lote, 4, false, false);
                    segmentoLinha += util.Preencher(segmento.Controle.Registro, 1, false, false);
                    segmentoLinha += util.Preencher(segmento.Servico.NrRegistro, 5, false, false);
                    segmentoLinha += util.Preencher(segmento.Servico.Segmento, 1, false, true);
                    segmentoLinha += util.Preencher(segmento.CNAB, 3, false, true);
                    segmentoLinha += util.Preencher(segmento.DadosFavorecido.TipoInscricao, 1, false, false);
                    segmentoLinha += util.Preencher(segmento.DadosFavorecido.NrCpfCnpj, 14, false, false);
                    segmentoLinha += util.Preencher(segmento.EnderecoFavorecido.Logradouro, 30, false, true);
                    segmentoLinha += util.Preencher(segmento.EnderecoFavorecido.Numero, 5, false, true);
                    segmentoLinha += util.Preencher(segmento.EnderecoFavorecido.Complemento, 15, false, true); // Campo Enviado em branco
                    segmentoLinha += util.Preencher(segmento.EnderecoFavorecido.Bairro, 15, false, true);
                    segmentoLinha += util.Preencher(segmento.EnderecoFavorecido.Cidade, 20, false, true);
                    segmentoLinha += util.Preencher(segmento.EnderecoFavorecido.CEP, 8, false, false);
                    segmentoLinha += util.Preencher(segmento.EnderecoFavorecido.UF, 2, false, false);
                    segmentoLinha += util.Preencher(segmento.CNAB, 8, false, true);
                    segmentoLinha += util.Preencher(segmento.IdentificacaoDoBancoISPB, 15, false, false);
                    #endregion
                    retorno += segmentoLinha + Environment.NewLine;
                }
                // The same running file total used by the A and J builders.
                NrTotalRegistros += NrRegistro;
                return retorno;
            }
            catch (Exception ex) { throw new Exception("Erro durante a inserção da linha do Segmento B. " + ex.Message); }
        }

        /// <summary>
        /// Writes one J line per barcode payment and, when the barcode bank differs from the
        /// complement's bank code, a second line built from payer, beneficiary and drawer data. It
        /// totals ValorPagamento into VlTotalPagamentos and adds NrRegistro to NrTotalRegistros.
        /// Every transaction needs a non-null Complemento with a Controle, because the bank
        /// comparison reads it for every item; a missing one fails the whole batch with the J
        /// error.
        /// </summary>
        public string linhaDetalheSegmentoJ(List<Segmento_J.clsListaJ> lstSegmento)
        {
            Layout.ControleServico.clsControle controleJ = new Layout.ControleServico.clsControle();
            Layout.ControleServico.clsServico servicoJ = new Layout.ControleServico.clsServico();

            string retorno = "";
            string linhaSegmento = "";

            // Same per-batch reset as in the A builder, so the J batch trailer shows only J
            // values.
            NrRegistro = 0;
            VlTotalPagamentos = 0;

            try
            {
                foreach (Segmento_J.clsListaJ transacao in lstSegmento)
                {
                    linhaSegmento = "";

                    NrRegistro++; // incrementa o registro do arquivo.

                    #region carregar controles
                    controleJ.NrBanco = NrBanco;
                    controleJ.Lote = NrLote;
                    controleJ.Registro = 3;

                    servicoJ.NrRegistro = NrRegistro;
                    servicoJ.TipoMovimento = 0;
                    servicoJ.CodigoMovimento = 0;
                    servicoJ.Segmento = "J";

                    transacao.Transacao.Controle = controleJ;
                    transacao.Transacao.Servico  = servicoJ;
                    #endregion

                    #region criar linha Segmento J
                    // J line widths, 3, 4, 1, 5, 1, 1, 2, 3, 1, 1, 4, 10, 25, 30, 8, 2, 13, 2, 13,
                    // 2, 13, 8, 2, 13, 2, 13, 20, 20, 2, 1 and 15, add up to 240.
                    linhaSegmento += util.Preencher(transacao.Transacao.Controle.NrBanco, 3, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.Controle.Lote, 4, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.Controle.Registro, 1, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.Servico.NrRegistro, 5, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.Servico.Segmento, 1, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.Servico.TipoMovimento, 1, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.Servico.CodigoMovimento, 2, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.NrBancoCodigoBarra, 3, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.CodigoMoeda, 1, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.DvCodigoBarras, 1, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.FatorDeVencimento, 4, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.ValorCodigoBarra, 10, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.CampoLivreCodigoBarra, 25, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.NomeCedente, 30, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.DataVencimento, 8, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.CNAB, 2, false, true);
                    // Each amount is preceded by a 2-wide CNAB filler, giving 15-column slots. For
                    // example, the face value occupies columns 99 to 114, which is exactly the 15
                    // characters that carregarRetornoJ reads at offset 99.
                    linhaSegmento += util.Preencher(transacao.Transacao.ValorTitulo, 13, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.CNAB, 2, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.Desconto, 13, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.CNAB, 2, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.Acrescimos, 13, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.DataPagamento, 8, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.CNAB, 2, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.ValorPagamento, 13, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.CNAB, 2, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.QtdMoeda, 13, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.SeuNumero, 20, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.CNAB, 20, false, true);
                    linhaSegmento += util.Preencher(transacao.Transacao.CNAB, 2, false, true);
                    linhaSegmento += util.Preencher("N", 1, false, false);
                    linhaSegmento += util.Preencher(transacao.Transacao.Ocorrencia, 15, false, true);
                    #endregion

                    // Segment J adds ValorPagamento to the batch total, so discounts and
                    // surcharges are included in the trailer sum.
                    VlTotalPagamentos += transacao.Transacao.ValorPagamento;
                    retorno += linhaSegmento + Environment.NewLine;

                    #region criar linha Segmento O
                    // The comparison reads the complement's Controle.NrBanco as it stands before
                    // this block overwrites it, which is the value supplied by the caller or left
                    // by an earlier assignment.
                    if (transacao.Transacao.NrBancoCodigoBarra != transacao.Complemento.Controle.NrBanco)
                    {
                        linhaSegmento = "";

                        #region carregar controles
                        controleJ.NrBanco = NrBanco;
                        controleJ.Lote = NrLote;
                        controleJ.Registro = 3;

                        // NrRegistro is not incremented, so this line repeats the J line's
                        // sequence number and also carries segment letter "J".
                        servicoJ.NrRegistro = NrRegistro;
                        servicoJ.TipoMovimento = 0;
                        servicoJ.CodigoMovimento = 0;
                        servicoJ.Segmento = "J";

                        transacao.Complemento.Controle  = controleJ;
                        transacao.Complemento.Servico   = servicoJ;
                        #endregion

                        #region criar linha Segmento O

                        // Widths 3, 4, 1, 5, 1, 1, 2, 2, 1, 15, 40, 1, 15, 40, 1, 15, 40 and 53
                        // add up to 240. The drawer's inscription fields are passed with true as
                        // the last argument, unlike the payer and beneficiary ones.
                        linhaSegmento += util.Preencher(transacao.Complemento.Controle.NrBanco, 3, false, false);         // Campo sempre numérico
                        linhaSegmento += util.Preencher(transacao.Complemento.Controle.Lote, 4, false, false);            // Campo sempre numérico
                        linhaSegmento += util.Preencher(transacao.Complemento.Controle.Registro, 1, false, false);        // Campo sempre numérico
                        linhaSegmento += util.Preencher(transacao.Complemento.Servico.NrRegistro, 5, false, false);       // Código sequencial de registro único no lote. Campo sempre numérico
                        linhaSegmento += util.Preencher(transacao.Complemento.Servico.Segmento, 1, false, true);          // Campo alfanumérico
                        linhaSegmento += util.Preencher(transacao.Complemento.CNAB, 1, false, true);                      // Uso exclusivo FEBRABAN/CNAB = Branco. Campo alfanumérico
                        linhaSegmento += util.Preencher(transacao.Complemento.Servico.CodigoMovimento, 2, false, true);   // Campo sempre numérico
                        linhaSegmento += util.Preencher(transacao.Complemento.CodigoRegistroOpcional, 2, false, false);   // Preenchimento Obrigatório. Campo sempre numérico. Valores válidos: 00 - Sem Aviso. 02 - E-mail do favorecido. 07 - SMS do favorecido
                        linhaSegmento += util.Preencher(transacao.Complemento.Sacado.DadosPessoais.TipoInscricao, 1, false, false); // Campo sempre numérico. Valores válidos: 1 - CPF. 2 - CNPJ.
                        linhaSegmento += util.Preencher(transacao.Complemento.Sacado.DadosPessoais.NrCpfCnpj, 15, false, false);    // Campo sempre numérico. 
                        linhaSegmento += util.Preencher(transacao.Complemento.Sacado.DadosPessoais.Nome, 40, false, true); // Campo alfanumérico
                        linhaSegmento += util.Preencher(transacao.Complemento.Cedente.DadosPessoais.TipoInscricao, 1, false, false); // Campo sempre numérico. Valores válidos: 1 - CPF. 2 - CNPJ.
                        linhaSegmento += util.Preencher(transacao.Complemento.Cedente.DadosPessoais.NrCpfCnpj, 15, false, false);    // Campo sempre numérico. 
                        linhaSegmento += util.Preencher(transacao.Complemento.Cedente.DadosPessoais.Nome, 40, false, true); // Campo alfanumérico
                        linhaSegmento += util.Preencher(transacao.Complemento.Sacador.DadosPessoais.TipoInscricao, 1, false, true);
                        linhaSegmento += util.Preencher(transacao.Complemento.Sacador.DadosPessoais.NrCpfCnpj, 15, false, true);
                        linhaSegmento += util.Preencher(transacao.Complemento.Sacador.DadosPessoais.Nome, 40, false, true);
                        linhaSegmento += util.Preencher(transacao.Complemento.CNAB, 53, false, true);

                        #endregion

                        retorno += linhaSegmento + Environment.NewLine;

                    }

                }
                #endregion
                // Only the J lines raise NrRegistro, so the file total grows by the number of
                // transactions, not by the number of lines written.
                NrTotalRegistros += NrRegistro;

                return retorno;
            }
            catch (Exception ex) { throw new Exception("Erro durante a inserção da linha do Segmento J. " + ex.Message); }
        } 

        /// <summary>
        /// Fills a batch trailer object with this bank, the current NrLote, record type 5 and the
        /// two counter totals, then returns the same object. Its record count comes from
        /// NrTotalRegistros, whereas linhaTrailerLote prints NrRegistro.
        /// </summary>
        public Layout.TrailerLote.clsTrailerDoLote setTrailerLote(Layout.TrailerLote.clsTrailerDoLote trailer)
        {
            trailer.Controle.NrBanco = NrBanco; ;
            trailer.Controle.Lote = NrLote;
            trailer.Controle.Registro = 5;
            trailer.Controle.CNAB = "";
            // Both totals are read from instance counters: the record count covers everything
            // written since the instance was created, the value only the current batch.
            trailer.TotalDoLote.QtdRegistros = NrTotalRegistros;
            trailer.TotalDoLote.ValorTotal = VlTotalPagamentos;
            return trailer;
        }

        /// <summary>
        /// Builds the batch trailer line from the instance counters alone; the trailer argument
        /// does not affect the output. It must run right after the batch's detail builder, before
        /// anything resets NrRegistro or VlTotalPagamentos.
        /// </summary>
        public string linhaTrailerLote(Layout.TrailerLote.clsTrailerDoLote trailer)
        {

            string retorno = "";
            // Fresh local objects are used, so the caller's trailer object is left unchanged.
            Layout.ControleServico.clsControle controleTrailerLote = new Layout.ControleServico.clsControle();
            Layout.TrailerLote.clsTotalLote totalLote = new Layout.TrailerLote.clsTotalLote();

            //ajustar campos
            controleTrailerLote.NrBanco = NrBanco;
            controleTrailerLote.Lote = NrLote;
            controleTrailerLote.Registro = 5;
            // Counts only this batch's detail lines, not its header and trailer. Example: an A
            // batch with three A lines and two B lines prints 000005.
            totalLote.QtdRegistros = NrRegistro;
            totalLote.ValorTotal = VlTotalPagamentos;

            try
            {
                //trailer do lote
                retorno += util.Preencher(controleTrailerLote.NrBanco, 3, false, false); 
                retorno += util.Preencher(controleTrailerLote.Lote, 4, false, false);
                retorno += util.Preencher(controleTrailerLote.Registro, 1, false, false);
                retorno += util.Preencher("", 9, false, true);
                // The record count includes only the lines counted in NrRegistro. The second J
                // line is left out.
                retorno += util.Preencher(totalLote.QtdRegistros, 6, false, false);
                retorno += util.Preencher(totalLote.ValorTotal, 18, false, false);
                // Widths 3, 4, 1, 9, 6, 18 and 199 add up to 240. The value total gets 18
                // positions, compared with 13 for a single payment.
                retorno += util.Preencher("", 199, false, true);

                return retorno;
            }
            catch (Exception ex) { throw new Exception("Erro durante a inserção da linha header do arquivo.", ex); }
        }

        /// <summary>
        /// Fills a file trailer object with this bank, lot 9999, record type 9, the batch count and
        /// NrTotalRegistros, and returns it. That record count leaves out the header and trailer
        /// lines that linhaTrailerArquivo adds.
        /// </summary>
        public Layout.TrailerArquivo.clsTrailerDoArquivo setTrailerArquivo(Layout.TrailerArquivo.clsTrailerDoArquivo trailer)
        {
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
        /// Builds the file trailer line from NrTotalLotes and NrTotalRegistros and ignores the
        /// object passed in. gerarRemessa must call it last, once every batch has updated those
        /// counters.
        /// </summary>
        public string linhaTrailerArquivo(Layout.TrailerArquivo.clsTrailerDoArquivo trailer)
        {
            string retorno = "";
            // A local variable with the same name as the field, so the field trailerArquivo is not
            // touched here.
            Layout.TrailerArquivo.clsTrailerDoArquivo trailerArquivo = new Layout.TrailerArquivo.clsTrailerDoArquivo();
            Layout.ControleServico.clsControle controleTrailer = new Layout.ControleServico.clsControle();
            Layout.TrailerArquivo.clsTotalArquivo totalArquivo = new Layout.TrailerArquivo.clsTotalArquivo();

            controleTrailer.NrBanco = NrBanco;
            controleTrailer.Lote = 9999;
            controleTrailer.Registro = 9;
            totalArquivo.QtdLotes = NrTotalLotes;
            totalArquivo.QtdRegistros = NrTotalRegistros;
            totalArquivo.QtdContasConciliacao = 0;

            // The assignment above is repeated here, and the record count set above is replaced on
            // the next line by the full line total.
            totalArquivo.QtdLotes = NrTotalLotes;                                                        // Somatório de todos os lotes

            // GERAL = 1 é o registro de Header  + NrTotalLotes * 2 (Um registro Header + Um Trailer) + NrRegistros + 1 (Trailer geral do arquivo).
            totalArquivo.QtdRegistros = 1 + NrTotalLotes * 2 + NrTotalRegistros + 1;

            // Example: one A batch with five detail lines gives 1 + 1*2 + 5 + 1 = 9, which matches
            // the file header, the batch header, five details, the batch trailer and the file
            // trailer.
            try
            {
                //trailer do arquivo
                retorno += util.Preencher(controleTrailer.NrBanco, 3, false, false);                  
                retorno += util.Preencher(controleTrailer.Lote, 4, false, false);
                retorno += util.Preencher(controleTrailer.Registro, 1, false, false);
                retorno += util.Preencher("", 9, false, true);
                // Widths 3, 4, 1, 9, 6, 6 and 211 add up to 240. The reconciliation-account count
                // set above is not among the written fields.
                retorno += util.Preencher(totalArquivo.QtdLotes, 6, false, false);
                retorno += util.Preencher(totalArquivo.QtdRegistros, 6, false, false);
                retorno += util.Preencher("", 211, false, true);
                return retorno;
            }
            catch (Exception ex) { throw new Exception("Erro durante a inserção da linha header do arquivo. " + ex.Message); }
        } 


        /// <summary>
        /// Splits a return file into lines and routes each line by its segment letter at index 13.
        /// Only "A" and "J" are kept, so header, trailer and other segment lines are skipped
        /// silently. The kept lines are then parsed into listaSegmentoA and listaSegmentoJ,
        /// replacing whatever those properties held. A list stays untouched when no line of its
        /// type has been collected.
        /// </summary>
        public void lerRetorno(string arquivo)
        {
            // Only CRLF separates lines. Text using bare LF stays as one long line, so only its
            // first segment letter is examined.
            string[] linhas = arquivo.Split(new string[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries);
            string segmento = "";
            // A line shorter than 14 characters makes Substring throw, and the whole load stops
            // with a wrapped error.
            foreach (string linha in new List<string>(linhas))
            {
                try
                {
                    // Index 13 is the same position the writers fill with the segment letter (3 +
                    // 4 + 1 + 5 characters before it).
                    segmento = linha.Substring(13, 1);
                    switch (segmento)
                    {
                        case "A":
                            lstSegmentoA.Add(linha);
                            break;
                        case "J":
                            lstSegmentoJ.Add(linha);
                            break;
                    }

                }
                catch (Exception ex)
                {
                    throw new Exception("Erro ao carregar o retorno do arquivo bancário.", ex);
                }

            }

            // The parsed lists replace the properties only when collected lines exist. Because the
            // raw lists accumulate across calls, a second call re-parses earlier lines as well.
            try
            {
                //processa segmento A
                if (lstSegmentoA.Count > 0)
                {
                    listaSegmentoA = carregarRetornoA(lstSegmentoA);
                }
                // processa segmento J
                if (lstSegmentoJ.Count > 0)
                {
                    listaSegmentoJ = carregarRetornoJ(lstSegmentoJ);
                }
            }
            catch (Exception ex) { throw new Exception("Erro: ", ex); }
        }

        /// <summary>
        /// Parses each A return line by fixed column offsets into a new clsSegmentoA with fresh
        /// control, service, beneficiary, account and credit objects, then decodes the status code.
        /// Numeric fields go through Convert.ToInt32, so blanks or letters in those columns throw
        /// and abort the whole list. The local list shadows the property with the same name, so the
        /// property is set only by the caller.
        /// </summary>
        public List<clsSegmentoA> carregarRetornoA(List<string> retorno)
        {
            List<clsSegmentoA> listaSegmentoA = new List<clsSegmentoA>();
            
            try
            {
                foreach (string linha in retorno)
                {
                    // New objects are made for every line, so records do not share parts with one
                    // another.
                    Layout.ControleServico.clsControle controle = new Layout.ControleServico.clsControle();
                    Layout.ControleServico.clsServico servico = new Layout.ControleServico.clsServico();
                    clsEntidade entidade = new clsEntidade();
                    ContaBancaria.clsConta conta = new ContaBancaria.clsConta();
                    Segmento_A.clsCredito credito = new clsCredito();
                    Segmento_A.clsSegmentoA segmento = new clsSegmentoA();

                    // The offsets match the writer's layout: bank 0 to 3, lot 3 to 7, record type
                    // 7, sequence 8 to 13, segment 13.
                    controle.NrBanco = linha.Substring(0, 3);
                    controle.Lote = Convert.ToInt32(linha.Substring(3, 4));
                    controle.Registro = Convert.ToInt32(linha.Substring(7, 1));
                    servico.NrRegistro = Convert.ToInt32(linha.Substring(8, 5));
                    servico.Segmento = linha.Substring(13, 1);
                    servico.TipoMovimento = Convert.ToInt32(linha.Substring(14, 1));
                    servico.CodigoMovimento = Convert.ToInt32(linha.Substring(15, 2));
                    conta.CamaraCentralizadora = Convert.ToInt32(linha.Substring(17, 3)); //padrão 018
                    conta.NrBanco = linha.Substring(20, 3);
                    // The agency is read as four characters starting one column into the 5-wide
                    // field, and the account as six digits parsed to an integer. That makes the
                    // account number lose any leading zeros.
                    conta.NrAgencia = linha.Substring(24, 4); //em outros bancos é 24 - 6
                    conta.NrConta = Convert.ToInt32(linha.Substring(35, 6));  //em outros bancos é 36 - 13
                    conta.DVConta = linha.Substring(42, 1);
                    conta.DVAgConta = linha.Substring(42, 1);
                    entidade.Nome = linha.Substring(43, 30);
                    credito.SeuNumero = linha.Substring(73, 20).TrimStart().TrimEnd();
                    // convertToDate receives the 8-character date and true. Its date format is
                    // whatever util expects for the flag value true.
                    credito.DataPagamento = util.convertToDate(linha.Substring(93, 8), true);
                    credito.TipoMoeda = linha.Substring(101, 3);
                    // The payment value is the 15 characters starting at column 119.
                    // util.convertToDouble decides how the implied decimals are scaled.
                    credito.ValorPagamento = util.convertToDouble(linha.Substring(119, 15));
                    // Only trailing spaces are removed, so leading spaces in the information text
                    // are kept.
                    segmento.Informacao = linha.Substring(177, 40).TrimEnd();
                    segmento.CodigoFinalidadeDOC = linha.Substring(217, 2);
                    segmento.CodigoFinalidadeTED = linha.Substring(219, 5);
                    conta.TipoDeConta = linha.Substring(224, 2);
                    segmento.Aviso = linha.Substring(229, 1);
                    // The 2-character code at columns 230 to 231 is trimmed before lookup, so an
                    // all-blank code becomes an empty string and is reported as not registered.
                    segmento.Ocorrencia = setOcorrencia(linha.Substring(230, 2).TrimStart().Trim().TrimEnd());

                    segmento.Controle = controle;
                    segmento.Servico = servico;
                    segmento.Favorecido = entidade;
                    segmento.ContaFavorecido = conta;
                    segmento.Credito = credito;

                    listaSegmentoA.Add(segmento);
                }
                return listaSegmentoA;
            }
            catch (Exception ex) { throw new Exception("Erro durante o processamento da linha de retorno do Segmento A.", ex); }
        }

        /// <summary>
        /// Parses each J return line by fixed offsets into a clsSegmentoJ, setting its barcode
        /// parts, amounts, dates, our-number and decoded status code, plus its control and service
        /// objects. Conversion failures in any line abort the whole list with the J error.
        /// </summary>
        public List<clsSegmentoJ> carregarRetornoJ(List<string> retorno)
        {
            List<clsSegmentoJ> lista = new List<clsSegmentoJ>();
            try
            {
                foreach (string linha in retorno)
                {
                    Layout.ControleServico.clsControle controle = new Layout.ControleServico.clsControle();
                    Layout.ControleServico.clsServico servico = new Layout.ControleServico.clsServico();
                    clsEntidade entidade = new clsEntidade();
                    clsSegmentoJ segmento = new clsSegmentoJ();

                    // The offsets mirror linhaDetalheSegmentoJ. The barcode fields start at column
                    // 17 and each amount is read as a 15-character slot covering its 2-column
                    // filler plus 13 digits.
                    controle.NrBanco = linha.Substring(0, 3);
                    controle.Lote = Convert.ToInt32(linha.Substring(3, 4));
                    controle.Registro = Convert.ToInt32(linha.Substring(7, 1));
                    servico.NrRegistro = Convert.ToInt32(linha.Substring(8, 5));
                    servico.Segmento = linha.Substring(13, 1);
                    servico.TipoMovimento = Convert.ToInt32(linha.Substring(14, 1));
                    servico.CodigoMovimento = Convert.ToInt32(linha.Substring(15, 2));
                    segmento.NrBancoCodigoBarra = linha.Substring(17, 3);                              // Banco onde o codigo de barra foi emitido
                    segmento.CodigoMoeda = Convert.ToInt32(linha.Substring(20, 1));                    // Deve ser 9 
                    segmento.DvCodigoBarras = linha.Substring(21, 1);                                  // Digito verificador do codigo de barras
                    segmento.FatorDeVencimento = linha.Substring(22, 4);                               // Fator de vencimento do Codigo de Barras
                    segmento.ValorCodigoBarra = linha.Substring(26, 10);                               // Valor original inserido no Codigo de Barras
                    segmento.NomeFavorecido = linha.Substring(61, 30);                                 // Nome do Favorecido no Codigo de Barras
                    segmento.DataDeVencimento = util.convertToDate(linha.Substring(91, 8), true);      // Data de Vencimento
                    segmento.ValorTitulo = util.convertToDouble(linha.Substring(99, 15));              // Valor do Titulo
                    segmento.Desconto = util.convertToDouble(linha.Substring(114, 15));                // Valor do Desconto aplicado
                    segmento.Acrescimos = util.convertToDouble(linha.Substring(129, 15));              // Valor dos Acrescimos
                    // DataPagamento is stored as the converted date's ToString(), so its text
                    // format follows the current culture rather than the file's 8-digit form.
                    segmento.DataPagamento = util.convertToDate(linha.Substring(144, 8), true).ToString();// Data do Pagamento 
                    segmento.ValorPagamento = util.convertToDouble(linha.Substring(152, 15));          // Valor Efetivo do pagamento
                    // The 20-character field is normalized by util.convertToCpfCnpj and stored on
                    // entidade, which is not attached to the segment in the code shown.
                    entidade.NrCpfCnpj = util.convertToCpfCnpj(linha.Substring(182, 20));              // CPF ou CNPJ no Codigo de Barras
                    segmento.NossoNumero = linha.Substring(202, 16);                                   // Nosso numero do pagamento
                    // Read from the same columns as the A parser, so both segment types share the
                    // status lookup.
                    segmento.Ocorrencia = setOcorrencia(linha.Substring(230, 2).TrimStart().Trim().TrimEnd());

                    segmento.Controle = controle;
                    segmento.Servico = servico;

                    lista.Add(segmento);
                }
                return lista;
            }
            catch (Exception ex) { throw new Exception("Erro durante o processamento da linha de retorno do Segmento J.", ex); }
        }


        /// <summary>
        /// Maps a 2-character return code to "code - description" through a fixed table that mixes
        /// numeric codes and letter pairs, and returns the text upper-cased. The match is exact and
        /// case-sensitive, so "aa" does not find "AA", and codes with extra spaces must be trimmed
        /// before the call.
        /// </summary>
        public string setOcorrencia(string codigoOcorrencia)
        {
            string ocorrencia = "";
            switch (codigoOcorrencia)
            {
                case "00":
                    ocorrencia = "00 - Crédito Efetuado.";
                    break;
                case "01":
                    ocorrencia = "01 - Insuficiência de Fundos - Débito não efetuado.";
                    break;
                case "02":
                    ocorrencia = "02 - Cancelamento aceito.";
                    break;
                case "34":
                    ocorrencia = "34 - Conta corrente de débito bloqueada.";
                    break;
                case "40":
                    ocorrencia = "40 - Conta corrente/Poupança para crédito bloqueada.";
                    break;
                case "42":
                    ocorrencia = "42 - Código de Barras inválido.";
                    break;
                case "51":
                    ocorrencia = "51 - Data desconto inválida.";
                    break;
                case "52":
                    ocorrencia = "52 - Data desconto maior que data vencimento.";
                    break;
                case "54":
                    ocorrencia = "54 - Valor do desconto inválido.";
                    break;
                case "56":
                    ocorrencia = "56 - Compromisso de Agendamento Automático incorreto.";
                    break;
                case "57":
                    ocorrencia = "57 - Compromisso de Agendamento Automático já processado.";
                    break;
                case "58":
                    ocorrencia = "58 - Compromisso de Agendamento Automático não encontrado.";
                    break;
                case "59":
                    ocorrencia = "59 - Compromisso de Agendamento Automático com valor inválido.";
                    break;
                case "60":
                    ocorrencia = "60 - Compromisso de Agendamento Automático com Data de vencimento inválida.";
                    break;
                case "61":
                    ocorrencia = "61 - Número do Documento da parcela Cobrança Não Registrada HSBC inválido";
                    break;
                case "62":
                    ocorrencia = "62 - Valor do Lançamento da parcela Cobrança Não Registrada HSBC inválido.";
                    break;
                case "63":
                    ocorrencia = "63 - Código do Documento da parcela Cobrança Não Registrada HSBC inválido.";
                    break;
                case "64":
                    ocorrencia = "64 - Data do vencimento da parcela Cobrança Não Registrada HSBC inválida.";
                    break;
                case "65":
                    ocorrencia = "65 - Parcela Cobrança Não Registrada HSBC já cadastrada.";
                    break;
                case "66":
                    ocorrencia = "66 - Valor acima de R$- 999.999.999,99.";
                    break;
                case "72":
                    ocorrencia = "72 - Título Inativo.";
                    break;
                case "73":
                    ocorrencia = "73 - Título bloqueado pelo cedente.";
                    break;
                case "74":
                    ocorrencia = "74 - Título inexistente.";
                    break;
                case "75":
                    ocorrencia = "75 - Cedente informado inexistente.";
                    break;
                case "76":
                    ocorrencia = "76 - CPF/CNPJ do credor divergente/Inválido.";
                    break;
                case "77":
                    ocorrencia = "77 - Agência e/ou CONTA CORRENTE encerrada.";
                    break;
                case "78":
                    ocorrencia = "78 - Agência e/ou CONTA CORRENTE inválida/inexistente.";
                    break;
                case "79":
                    ocorrencia = "79 - Dados do Credor inválido.";
                    break;
                case "80":
                    ocorrencia = "80 - Motivo não esclarecido.";
                    break;
                case "81":
                    ocorrencia = "81 - Processo indisponível no momento.";
                    break;
                case "83":
                    ocorrencia = "83 - Tipo de Conta diferenciada.";
                    break;
                case "90":
                    ocorrencia = "90 - Título Pago em duplicidade.";
                    break;
                case "92":
                    ocorrencia = "92 - Valor a pagar igual a zeros.";
                    break;
                case "93":
                    ocorrencia = "93 - Valor desconto maior que título.";
                    break;
                case "94":
                    ocorrencia = "94 - Valor do título não confere.";
                    break;
                case "95":
                    ocorrencia = "95 - Título já baixado.";
                    break;
                case "96":
                    ocorrencia = "96 - Título já devolvido.";
                    break;
                case "97":
                    ocorrencia = "97 - Título já liquidado.";
                    break;
                case "AA":
                    ocorrencia = "AA - Controle Inválido.";
                    break;
                case "AC":
                    ocorrencia = "AC - Tipo de Serviço inválido.";
                    break;
                case "AG":
                    ocorrencia = "AG - Agência/Conta Corrente/DV inválido.";
                    break;
                case "AJ":
                    ocorrencia = "AJ - Tipo de movimento inválido.";
                    break;
                case "AK":
                    ocorrencia = "AK - Código da Câmara de Compensação do Banco favorecido/depositário inválido.";
                    break;
                case "AL":
                    ocorrencia = "AL - Código do Banco favorecido/depositário inválido.";
                    break;
                case "AM":
                    ocorrencia = "AM - Banco, Agência do favorecido inválida.";
                    break;
                case "AN":
                    ocorrencia = "AN - Conta Corrente do favorecido inválida.";
                    break;
                case "AP":
                    ocorrencia = "AP - Data lançamento inválida.";
                    break;
                case "AQ":
                    ocorrencia = "AQ - Tipo ou Quantidade da Moeda inválido.";
                    break;
                case "AR":
                    ocorrencia = "AR - Valor do lançamento inválido.";
                    break;
                case "AT":
                    ocorrencia = "AT - Tipo/Número de Inscrição do favorecido inválido.";
                    break;
                case "AU":
                    ocorrencia = "AU - Logradouro do favorecido não informado (agência).";
                    break;
                case "AZ":
                    ocorrencia = "AZ - Código Banco depositário inválido.";
                    break;
                case "BB":
                    ocorrencia = "BB - Seu número inválido.";
                    break;
                case "BC":
                    ocorrencia = "BC - Nosso número inválido.";
                    break;
                case "BD":
                    ocorrencia = "BD - Confirmação pagamento agendado.";
                    break;
                case "BG":
                    ocorrencia = "BG - Pagamento não permitido neste canal.";
                    break;
                case "BN":
                    ocorrencia = "BN - Contrato sem opção outra Camara.";
                    break;
                case "BO":
                    ocorrencia = "BO - Banco não esta operando C/TED.";
                    break;
                case "BP":
                    ocorrencia = "BP - Conta Pendente / Paralisada.";
                    break;
                case "CB":
                    ocorrencia = "CB - Código moeda inválido - barras.";
                    break;
                case "CC":
                    ocorrencia = "CC - Código dígito verificador inválido - barras.";
                    break;
                case "CE":
                    ocorrencia = "CE - Área livre inválida - barras.";
                    break;
                case "CP":
                    ocorrencia = "CP - Valor do INSS inválido.";
                    break;
                case "CQ":
                    ocorrencia = "CQ - Código de pagamento de Guia da Previdência Social inválido.";
                    break;
                case "CR":
                    ocorrencia = "CR - Competência inválida.";
                    break;
                case "CS":
                    ocorrencia = "CS - Identificação do contribuinte inválida.";
                    break;
                case "CT":
                    ocorrencia = "CT - Outros erros.";
                    break;
                case "DA":
                    ocorrencia = "DA - Código da Receita Inválido/Incorreto.";
                    break;
                case "DC":
                    ocorrencia = "DC - Número Referência Inválido/Incorreto.";
                    break;
                case "DE":
                    ocorrencia = "DE - Valor Receita Bruta Inválido/Incorreto.";
                    break;
                case "DG":
                    ocorrencia = "DG - Percentual Informado Inválido/Incorreto.";
                    break;
                case "HA":
                    ocorrencia = "HA - Lote não Aceito.";
                    break;
                case "HB":
                    ocorrencia = "HB - CPF/CNPJ do originador diverge do cadastrado.";
                    break;
                case "HC":
                    ocorrencia = "HC - Convênio com a empresa inexistente/inválido para o contrato.";
                    break;
                case "HD":
                    ocorrencia = "HD - Conta corrente/Poupança para crédito bloqueada.";
                    break;
                case "HE":
                    ocorrencia = "HE - Tipo de pagamento não permitido para o contrato.";
                    break;
                case "HF":
                    ocorrencia = "HF - Valor compromisso excede valor limite diário.";
                    break;
                case "HJ":
                    ocorrencia = "HJ - Sem Convênio com Empresa Credora.";
                    break;
                case "HK":
                    ocorrencia = "HK - Código Remessa / Retorno Inválido.";
                    break;
                case "O1":
                    ocorrencia = "O1 - OP Pendente.";
                    break;
                case "O2":
                    ocorrencia = "O2 - OP Resgatada.";
                    break;
                case "O3":
                    ocorrencia = "O3 - OP Estornada.";
                    break;
                case "OH":
                    ocorrencia = "OH - Contrato cancelado.";
                    break;
                case "YW":
                    ocorrencia = "YW - Problemas operacionais.";
                    break;
                // Unknown codes still yield text. For example, "ZZ" becomes "ZZ - OCORRÊNCIA NÃO
                // CADASTRADA." after upper-casing, and an empty code becomes " - OCORRÊNCIA NÃO
                // CADASTRADA.".
                default:
                    ocorrencia = codigoOcorrencia + " - Ocorrência não cadastrada.";
                    break;
            }
            // ToUpper uses the current culture, so accented letters such as "é" come out as "É".
            return ocorrencia.ToUpper();
        }
    }
}
