/*
 * Builds and reads fixed-width bank exchange files for bank code "001". gerarRemessa writes a file
 * header, a segment A batch (with optional B records) and a segment J batch (with optional J52 and
 * complement records), then a file trailer. lerRetorno splits a return file into A and J lines and
 * parses them into segment objects with described occurrence codes. Every record is built by
 * appending fields through util.Preencher in layout order. The lot, record and amount counters are
 * instance fields shared by the line builders, so header, details and trailer of a batch must be
 * built in that order on one instance.
 */
using dalroLor_DDA.ServicosBancarios.Segmento_A;
using dalroLor_DDA.ServicosBancarios.Segmento_J;
using dalroLor_DDA.Layout.ControleServico;
using dalroLor_DDA.Layout.HeaderLote;
using dalroLor_DDA.Layout.TrailerLote;
using dalroLor_DDA.Layout.TrailerArquivo;
using dalroLor_DDA.Layout.HeaderArquivo;
using dalroLor_DDA.Entidade;
using dalroLor_DDA.ContaBancaria;
using dalroLor_DDA.Utilidades;
using dalroLor_DDA.Interfaces;
using System;
using System.Collections.Generic;
using dalroLor_DDA.ServicosBancarios.Segmento_B;

namespace dalroLor_DDA.Arquivo.Banco
{
    /// <summary>
    /// One instance carries the counters of one file. gerarRemessa never resets NrLote,
    /// NrTotalLotes or NrTotalRegistros, so a second file generated on the same instance continues
    /// lot and record numbering from where the first one ended.
    /// </summary>
    public class BancoDoBrasil : IBanco
    {

        #region DECLARAÇÃO_DE_VARIÁVEIS
        /// <summary>
        /// Bank code written as the first three positions of every generated record and stamped
        /// onto the controls by the set* helpers.
        /// </summary>
        protected const string NrBanco = "001";
        /// <summary>
        /// Every field of every record is produced by util.Preencher from a value and a field
        /// width. convertToDate, convertToDouble and convertToCpfCnpj are used when parsing return
        /// lines.
        /// </summary>
        protected clsUtils util = new clsUtils();
        /// <summary>
        /// controleArquivo, empresaArquivo, conta and infoArquivo hold the objects taken from the
        /// last linhaHeaderArquivo call and are replaced on each call.
        /// </summary>
        protected clsControle controleArquivo = new clsControle();
        protected clsEmpresa empresaArquivo = new clsEmpresa();
        protected clsConta conta = new clsConta();
        protected clsInformacaoDoArquivo infoArquivo = new clsInformacaoDoArquivo();
        /// <summary>
        /// controleLote, servicoLote and the company, account and address fields are replaced by
        /// linhaLote. servicoLote is later read by linhaDetalheSegmentoJ to decide whether J52
        /// records are written, so it must belong to the batch being written.
        /// </summary>
        protected clsControle controleLote = new clsControle();
        protected clsServicoLote servicoLote = new clsServicoLote();
        protected clsEmpresa dadosEmpresa = new clsEmpresa();
        protected clsConta contaEmpresa = new clsConta();
        protected clsEndereco enderecoEmpresa = new clsEndereco();
        protected clsTrailerDoLote trailerLote = new clsTrailerDoLote();
        protected clsTrailerDoArquivo trailerArquivo = new clsTrailerDoArquivo();
        /// <summary>
        /// The backing lists start empty and non-null, so the constructors can add to them
        /// directly. lerRetorno replaces them with parsed results.
        /// </summary>
        private List<clsSegmentoA> _listaSegmentoA = new List<clsSegmentoA>();
        private List<clsSegmentoJ> _listaSegmentoJ = new List<clsSegmentoJ>();
        /// <summary>
        /// C# has no octal literals, so 042 is 42 and 0126 is 126. NrLote is the lot being written,
        /// raised before each batch header. NrTotalLotes counts completed batches. NrRegistro
        /// counts detail records in the current batch and is reset by each detail builder.
        /// NrTotalRegistros sums detail records across batches.
        /// </summary>
        protected int layoutLote = 042, BB2 = 0126, NrLote, NrTotalLotes, NrRegistro, NrTotalRegistros;
        /// <summary>
        /// Sum of the payment amounts of the current batch. Each A or J detail builder resets it,
        /// and linhaTrailerLote writes it into the batch trailer.
        /// </summary>
        protected double VlTotalPagamentos;

        /// <summary>
        /// Segment A records, seeded by the constructors or replaced by lerRetorno with the records
        /// parsed from a return file.
        /// </summary>
        public List<clsSegmentoA> listaSegmentoA
        {
            get
            {
                return _listaSegmentoA;
            }

            set
            {
                _listaSegmentoA = value;
            }
        }

        /// <summary>
        /// Segment J records, seeded by the constructors or replaced by lerRetorno when the return
        /// file contains J lines other than J52.
        /// </summary>
        public List<clsSegmentoJ> listaSegmentoJ
        {
            get
            {
                return _listaSegmentoJ;
            }

            set
            {
                _listaSegmentoJ = value;
            }
        }

        /// <summary>
        /// Raw return lines of segments A and J. lerRetorno recreates both lists on each call
        /// before classifying lines into them.
        /// </summary>
        public List<string> lstSegmentoA;
        public List<string> lstSegmentoJ;
        #endregion
        /// <summary>
        /// All counters start at zero, so the first batch written by gerarRemessa gets lot number
        /// 1.
        /// </summary>
        public BancoDoBrasil() { }

        /// <summary>
        /// Seeds listaSegmentoA with the given record; the J list stays empty.
        /// </summary>
        public BancoDoBrasil(clsSegmentoA segA)
        {
            listaSegmentoA.Add(segA);
        }

        /// <summary>
        /// Seeds listaSegmentoJ with the given record; the A list stays empty.
        /// </summary>
        public BancoDoBrasil(clsSegmentoJ segJ)
        {
            listaSegmentoJ.Add(segJ);
        }

        /// <summary>
        /// Seeds both lists with one record each.
        /// </summary>
        public BancoDoBrasil(clsSegmentoA segA, clsSegmentoJ segJ)
        {
            listaSegmentoA.Add(segA);
            listaSegmentoJ.Add(segJ);
        }

        ~BancoDoBrasil() { }

        /// <summary>
        /// Returns an empty string, with no header or trailer, when both batches have no
        /// transactions. Both LoteA and LoteJ must be non-null because Count is read on each.
        /// Otherwise the A batch is written first as lot 1. The J batch follows as lot 2, or as lot
        /// 1 when A is empty. NrLote is raised before each batch header because linhaLote, the
        /// detail builders and linhaTrailerLote all stamp it into their records.
        /// </summary>
        public string gerarRemessa(clsHeaderDoArquivo headerArquivo, clsLoteA LoteA, clsLoteJ LoteJ, clsTrailerDoArquivo trailerArquivo)
        {
            string _remessa = "";
            try
            {
                if (LoteA.Transacoes.Count > 0 || LoteJ.Transacoes.Count > 0)
                {
                    // The file header and each batch header and trailer get their newline here.
                    // The detail builders append a newline after each record themselves.
                    _remessa += linhaHeaderArquivo(headerArquivo) + Environment.NewLine;
                    if (LoteA.Transacoes.Count > 0)
                    {
                        NrLote++;
                        // Batch header, details and trailer must stay in this order. The trailer
                        // reads NrRegistro and VlTotalPagamentos left by the detail builder, and
                        // the J details read servicoLote set by the header.
                        _remessa += linhaLote(LoteA.headerLote) + Environment.NewLine;
                        _remessa += linhaDetalheSegmentoA(LoteA.Transacoes);
                        _remessa += linhaTrailerLote(LoteA.trailerLote) + Environment.NewLine;
                        // Counted only after the trailer, so NrTotalLotes equals the number of
                        // complete batches when linhaTrailerArquivo reads it.
                        NrTotalLotes++;
                    }

                    if (LoteJ.Transacoes.Count > 0)
                    {
                        NrLote++;
                        _remessa += linhaLote(LoteJ.headerLote) + Environment.NewLine;
                        _remessa += linhaDetalheSegmentoJ(LoteJ.Transacoes);
                        _remessa += linhaTrailerLote(LoteJ.trailerLote) + Environment.NewLine;
                        NrTotalLotes++;
                    }

                    // The file trailer comes last because it derives its totals from NrTotalLotes
                    // and NrTotalRegistros as accumulated by the batches above. The trailerArquivo
                    // parameter shadows the field of the same name.
                    _remessa += linhaTrailerArquivo(trailerArquivo) + Environment.NewLine;
                }
                return _remessa;
            }
            catch (Exception ex)
            {
                // Any failure from the builders is rethrown with a generic message, keeping the
                // original exception as InnerException.
                throw new Exception("Ocorreu um erro durante a geração da remessa.", ex);
            }
        }

        /// <summary>
        /// Writes the fixed file-header control values onto the given object and returns that same
        /// object: bank code, lot 0, record type 0 and an empty filler.
        /// </summary>
        public clsControle setControleArquivo(clsControle controle)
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
        /// Builds the file header record. The control, company, account and file-info objects are
        /// taken from headerArquivo and kept in fields. Bank code, lot 0, record type 0, empty
        /// filler and LayoutArquivo 83 are written onto them before formatting, replacing what the
        /// caller supplied. These assignments run before the try block, so a null Controle or
        /// InfoArquivo surfaces as an unwrapped NullReferenceException.
        /// </summary>
        public string linhaHeaderArquivo(clsHeaderDoArquivo headerArquivo)
        {
            controleArquivo = headerArquivo.Controle;
            controleArquivo.NrBanco = NrBanco;
            controleArquivo.Lote = 0;
            controleArquivo.Registro = 0;
            controleArquivo.CNAB = "";
            empresaArquivo = headerArquivo.Empresa;
            conta = headerArquivo.Conta;
            infoArquivo = headerArquivo.InfoArquivo;
            infoArquivo.LayoutArquivo = 83;
            string _headerArquivo = "";


            try
            {
                // NrSequencia is set to 0 on every call, so the caller's sequence value never
                // reaches the header.
                infoArquivo.NrSequencia = 0;

                // Fields are appended strictly in layout order. Inserting, removing or resizing
                // one shifts the position of every later field in the record.
                _headerArquivo = _headerArquivo + util.Preencher(controleArquivo.NrBanco, 3, false, false);
                _headerArquivo = _headerArquivo + util.Preencher(controleArquivo.Lote, 4, false, false);
                _headerArquivo = _headerArquivo + util.Preencher(controleArquivo.Registro, 1, false, false);
                // controleArquivo.CNAB was just set to empty, so this nine-position filler is
                // built from an empty value.
                _headerArquivo = _headerArquivo + util.Preencher(controleArquivo.CNAB, 9, false, true);
                _headerArquivo = _headerArquivo + util.Preencher(empresaArquivo.TipoInscricao, 1, false, false);
                _headerArquivo = _headerArquivo + util.Preencher(empresaArquivo.NrCpfCnpj, 14, false, false);
                _headerArquivo = _headerArquivo + util.Preencher(empresaArquivo.NrConvenio, 9, false, false);
                // BB2 is passed here as the int 126. In linhaLote it is first turned into the
                // string "0126".
                _headerArquivo = _headerArquivo + util.Preencher(BB2, 4, false, false);
                // empresaArquivo.CNAB fills fillers of widths 5, 2 and 10. PadRight only lengthens
                // a string, so a value longer than the width reaches Preencher unchanged.
                _headerArquivo = _headerArquivo + util.Preencher(empresaArquivo.CNAB.PadRight(5, ' '), 5, false, true);
                _headerArquivo = _headerArquivo + util.Preencher(empresaArquivo.CNAB.PadRight(2, ' '), 2, false, true);
                // Agency number and check digit, account number, account check digit and
                // agency/account check digit follow in widths 5, 1, 12, 1 and 1.
                _headerArquivo = _headerArquivo + util.Preencher(conta.NrAgencia, 5, false, false);
                _headerArquivo = _headerArquivo + util.Preencher(conta.DVAgencia, 1, false, false);
                _headerArquivo = _headerArquivo + util.Preencher(conta.NrConta, 12, false, false);
                _headerArquivo = _headerArquivo + util.Preencher(conta.DVConta, 1, false, false);
                _headerArquivo = _headerArquivo + util.Preencher(conta.DVAgConta, 1, false, false);
                // Trim followed by PadRight(30) left-aligns the name in thirty characters. A null
                // Nome throws here, and the catch rethrows it with the message only.
                _headerArquivo = _headerArquivo + util.Preencher(empresaArquivo.Nome.Trim().PadRight(30), 30, false, true);

                _headerArquivo = _headerArquivo + util.Preencher(conta.NomeBanco.Trim().PadRight(30), 30, false, true);

                _headerArquivo = _headerArquivo + util.Preencher(empresaArquivo.CNAB, 10, false, true);
                _headerArquivo = _headerArquivo + util.Preencher(infoArquivo.TipoDoArquivo, 1, false, false);
                // Generation date and time are taken from the caller's InfoArquivo as they are, in
                // eight and six positions.
                _headerArquivo = _headerArquivo + util.Preencher(infoArquivo.DataGeracao, 8, false, false);
                _headerArquivo = _headerArquivo + util.Preencher(infoArquivo.HoraGeracao, 6, false, false);
                _headerArquivo = _headerArquivo + util.Preencher(infoArquivo.NrSequencia, 6, false, false);
                _headerArquivo = _headerArquivo + util.Preencher(infoArquivo.LayoutArquivo, 3, false, false);
                // Five literal zeros fill this field whatever the input.
                _headerArquivo = _headerArquivo + util.Preencher(string.Empty.PadRight(5, '0'), 5, false, true);
                _headerArquivo = _headerArquivo + util.Preencher(infoArquivo.ReservadoBanco, 20, false, true);
                _headerArquivo = _headerArquivo + util.Preencher(infoArquivo.ReservadoEmpresa, 20, false, true);
                _headerArquivo = _headerArquivo + util.Preencher(infoArquivo.CNAB, 29, false, true);

                return _headerArquivo;
            }
            catch (Exception ex)
            {
                // Only ex.Message is carried into the new exception; the inner exception and its
                // stack trace are dropped.
                throw new Exception("Erro durante a inserção da linha header do arquivo. " + ex.Message);
            }
        }

        /// <summary>
        /// Stamps the current NrLote and record type 1 onto the given control and returns the same
        /// object. Unlike setControleArquivo, it leaves CNAB as supplied.
        /// </summary>
        public clsControle setControleLote(clsControle controleLote)
        {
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

        /// <summary>
        /// Overwrites the service type (98), batch layout (42), operation type "C" and the filler
        /// on the caller's object, then returns it. FormaPagamento keeps the caller's value, and
        /// linhaDetalheSegmentoJ later reads it through the servicoLote field.
        /// </summary>
        public clsServicoLote setServicoLote(clsServicoLote servicoLote)
        {
            try
            {
                servicoLote.TipoServico = 98;
                servicoLote.LayoutLote = 42;
                servicoLote.TipoOperacao = "C";
                servicoLote.CNAB = "";
                return servicoLote;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o ajuste do Serviço do Lote.", ex);
            }
        }

        /// <summary>
        /// Builds a batch header. Its control and service objects go through setControleLote and
        /// setServicoLote, so lot number, record type and service values come from this class
        /// rather than from headerLote. The servicoLote field keeps this object after return.
        /// linhaDetalheSegmentoJ reads its FormaPagamento, so a batch header must be built before
        /// that batch's J details.
        /// </summary>
        public string linhaLote(clsHeaderDoLote headerLote)
        {
            controleLote = headerLote.Controle;
            controleLote = setControleLote(controleLote);

            servicoLote = headerLote.ServicoLote;
            servicoLote = setServicoLote(servicoLote);

            dadosEmpresa = headerLote.Empresa;
            contaEmpresa = headerLote.Conta;
            enderecoEmpresa = headerLote.Endereco;

            string _headerLote = "";
            try
            {
                // The same layout-order rule as the file header applies: each field's position
                // depends on the widths of every field before it.
                _headerLote = _headerLote + util.Preencher(controleLote.NrBanco, 3, false, false);
                _headerLote = _headerLote + util.Preencher(controleLote.Lote, 4, false, false);
                _headerLote = _headerLote + util.Preencher(controleLote.Registro, 1, false, false);
                // Always "C" here, because setServicoLote has just assigned it.
                _headerLote = _headerLote + util.Preencher(servicoLote.TipoOperacao, 1, false, true);
                _headerLote = _headerLote + util.Preencher(servicoLote.TipoServico, 2, false, false);
                _headerLote = _headerLote + util.Preencher(servicoLote.FormaPagamento, 2, false, false);
                _headerLote = _headerLote + util.Preencher(servicoLote.LayoutLote, 3, false, false);
                _headerLote = _headerLote + util.Preencher(servicoLote.CNAB, 1, false, true);
                _headerLote = _headerLote + util.Preencher(dadosEmpresa.TipoInscricao, 1, false, false);
                _headerLote = _headerLote + util.Preencher(dadosEmpresa.NrCpfCnpj, 14, false, false);
                _headerLote = _headerLote + util.Preencher(dadosEmpresa.NrConvenio, 9, false, false);
                // BB2 (126) becomes the string "0126" before it is passed to Preencher.
                _headerLote = _headerLote + util.Preencher(BB2.ToString().PadLeft(4, '0'), 4, false, true);
                _headerLote = _headerLote + util.Preencher(dadosEmpresa.CNAB.PadRight(5, ' '), 5, false, true); // CNAB
                _headerLote = _headerLote + util.Preencher(dadosEmpresa.CNAB.PadRight(2, ' '), 2, false, true);  // CNAB
                _headerLote = _headerLote + util.Preencher(contaEmpresa.NrAgencia, 5, false, false);
                _headerLote = _headerLote + util.Preencher(contaEmpresa.DVAgencia, 1, false, false);
                _headerLote = _headerLote + util.Preencher(contaEmpresa.NrConta, 12, false, false);
                _headerLote = _headerLote + util.Preencher(contaEmpresa.DVConta, 1, false, false);
                _headerLote = _headerLote + util.Preencher("0", 1, false, true);  // DVAg
                // Name, information text, street, complement, city, postcode and state are each
                // passed in a fixed width. The trimmed values are right-padded with spaces before
                // Preencher.
                _headerLote = _headerLote + util.Preencher(dadosEmpresa.Nome.Trim().PadRight(30), 30, false, true);
                _headerLote = _headerLote + util.Preencher(dadosEmpresa.Informacao, 40, false, true);
                _headerLote = _headerLote + util.Preencher(enderecoEmpresa.Logradouro.Trim().PadRight(30), 30, false, true);
                // Numero is converted with ToString, trimmed and right-padded to five characters,
                // so a numeric house number ends up left-aligned in the string handed to
                // Preencher.
                _headerLote = _headerLote + util.Preencher(enderecoEmpresa.Numero.ToString().Trim().PadRight(5), 5, false, false);
                _headerLote = _headerLote + util.Preencher(enderecoEmpresa.Complemento.Trim().PadRight(15), 15, false, false);
                _headerLote = _headerLote + util.Preencher(enderecoEmpresa.Cidade.Trim().PadRight(20), 20, false, false);
                _headerLote = _headerLote + util.Preencher(enderecoEmpresa.CEP.Trim().PadRight(8), 8, false, false);
                _headerLote = _headerLote + util.Preencher(enderecoEmpresa.UF.Trim().PadRight(2), 2, false, true);
                _headerLote = _headerLote + util.Preencher(dadosEmpresa.CNAB, 8, false, true);
                // Ocorrencia is right-padded with '0' to ten characters. A null Ocorrencia throws
                // and is wrapped by the catch.
                _headerLote = _headerLote + util.Preencher(dadosEmpresa.Ocorrencia.PadRight(10, '0'), 10, false, true);

                return _headerLote;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha header do lote.", ex);
            }
        }

        /// <summary>
        /// Writes one segment A record per entry and, when the entry has a Complemento, a segment B
        /// record right after it. Both use the same in-batch sequence. One controle and servico
        /// pair is created once and assigned to every Transacao and Complemento, so after the loop
        /// all entries reference objects holding the last record's values. Each record is formatted
        /// before the next overwrite. The batch total sums ValorPagamento of A records only.
        /// </summary>
        public string linhaDetalheSegmentoA(List<clsListaA> lstSegmento)
        {
            clsControle controle = new clsControle();
            clsServico servico = new clsServico();
            string _segmentoA = "";
            string _registroA = "";
            // The in-batch sequence and amount restart for each batch, so the first detail of every
            // batch is numbered 1.
            NrRegistro = 0;
            VlTotalPagamentos = 0;

            try
            {
                foreach (clsListaA _transacao in lstSegmento)
                {
                    _registroA = "";
                    // Example: entry t1 with a complement and entry t2 without one number as t1 A
                    // = 1, t1 B = 2, t2 A = 3, leaving NrRegistro at 3.
                    NrRegistro++;
                    controle.NrBanco = NrBanco;
                    controle.Lote = NrLote;
                    controle.Registro = 3;
                    servico.NrRegistro = NrRegistro;
                    servico.TipoMovimento = 0;
                    servico.CodigoMovimento = 0;
                    servico.Segmento = "A";
                    _transacao.Transacao.Controle = controle;
                    _transacao.Transacao.Servico = servico;

                    // The control and service values are read back through the transaction right
                    // after being assigned, so they are the values just set above.
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Controle.NrBanco, 3, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Controle.Lote, 4, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Controle.Registro, 1, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Servico.NrRegistro, 5, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Servico.Segmento, 1, false, true);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Servico.TipoMovimento, 1, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Servico.CodigoMovimento, 2, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.ContaFavorecido.CamaraCentralizadora, 3, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.ContaFavorecido.NrBanco, 3, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.ContaFavorecido.NrAgencia, 5, false, false);
                    // DVAgConta is written twice, once before the account number and again after
                    // DVConta.
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.ContaFavorecido.DVAgConta, 1, false, true);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.ContaFavorecido.NrConta, 12, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.ContaFavorecido.DVConta, 1, false, true);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.ContaFavorecido.DVAgConta, 1, false, true);
                    // Favorecido.Nome goes to Preencher without the Trim and PadRight applied to
                    // names in the headers.
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Favorecido.Nome, 30, false, true);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Credito.SeuNumero, 20, false, true);
                    // Dates and amounts are passed as Credito holds them; their text form in the
                    // record is decided by Preencher.
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Credito.DataPagamento, 8, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Credito.TipoMoeda, 3, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Credito.QtdMoeda, 15, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Credito.ValorPagamento, 15, false, false); //Pos 120
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Credito.NossoNumero, 20, false, true);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Credito.DataRealPagamento, 8, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Credito.ValorRealPagamento, 15, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Informacao, 40, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.CodigoFinalidadeDOC, 2, false, true);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.CodigoFinalidadeTED, 5, false, true);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.CodigoFinalidadeComplementar, 2, false, true);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.CNAB, 3, false, true);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Aviso, 1, false, false);
                    _registroA = _registroA + util.Preencher(_transacao.Transacao.Ocorrencia, 10, false, true);

                    // ValorPagamento is added to the batch total, which feeds the batch trailer.
                    VlTotalPagamentos = VlTotalPagamentos + _transacao.Transacao.Credito.ValorPagamento;

                    _segmentoA = _segmentoA + _registroA + Environment.NewLine;

                    // A null Complemento means no B record for this entry. Otherwise the B record
                    // takes the next sequence number, so it directly follows its A record.
                    if (_transacao.Complemento != null)
                    {
                        // Registro de Segmento B
                        _registroA = "";
                        controle.NrBanco = NrBanco;
                        controle.Lote = NrLote;
                        controle.Registro = 3;
                        // Pre-increment: NrRegistro is raised before being stored, for example
                        // from 1 to 2 after an A record numbered 1.
                        servico.NrRegistro = ++NrRegistro;
                        servico.TipoMovimento = 0;
                        servico.CodigoMovimento = 0;
                        servico.Segmento = "B";
                        _transacao.Complemento.Controle = controle;
                        _transacao.Complemento.Servico = servico;
                        // The B record repeats the control prefix, then carries the payee's
                        // inscription, address and payment amounts from the Complemento.
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.Controle.NrBanco, 3, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.Controle.Lote, 4, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.Controle.Registro, 1, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.Servico.NrRegistro, 5, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.Servico.Segmento, 1, false, false);
                        // The complement's CNAB value fills both the three-position filler here
                        // and the eight-position filler that ends the record.
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.CNAB, 3, false, true);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.DadosFavorecido.TipoInscricao, 1, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.DadosFavorecido.NrCpfCnpj, 14, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.EnderecoFavorecido.Logradouro, 30, false, true);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.EnderecoFavorecido.Numero, 5, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.EnderecoFavorecido.Complemento, 15, false, true);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.EnderecoFavorecido.Bairro, 15, false, true);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.EnderecoFavorecido.Cidade, 20, false, true);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.EnderecoFavorecido.CEP, 8, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.EnderecoFavorecido.UF, 2, false, true);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.Pagamento.DataVencimento, 8, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.Pagamento.ValorDocumento, 15, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.Pagamento.Abatimento, 15, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.Pagamento.Desconto, 15, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.Pagamento.Mora, 15, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.Pagamento.Multa, 15, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.CodigoDocumentoFavorecido, 15, false, true);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.Aviso, 1, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.CodigoUGCentralizadoraSIAPE, 6, false, false);
                        _registroA = _registroA + util.Preencher(_transacao.Complemento.CNAB, 8, false, true);

                        _segmentoA = _segmentoA + _registroA + Environment.NewLine;
                    }
                }

                // The total includes B records, since NrRegistro counted them too.
                // linhaTrailerArquivo reads this total.
                NrTotalRegistros = NrTotalRegistros + NrRegistro;

                return _segmentoA;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha do Segmento A.", ex);
            }
        }

        /// <summary>
        /// Writes segment B records from a separate list, numbering them from 1. NrRegistro is
        /// reset but VlTotalPagamentos is not, so a batch trailer built after this reports the
        /// amount left by the previous A or J builder. Each entry must already carry non-null
        /// Controle and Servico objects, because their fields are assigned in place rather than
        /// replaced.
        /// </summary>
        public string linhaDetalheSegmentoB(List<clsSegmentoB> lstSegmento)
        {
            string _segmentoB = "";
            string _registroB = "";
            NrRegistro = 0;
            try
            {

                foreach (clsSegmentoB _transacao in lstSegmento)
                {
                    _registroB = "";
                    NrRegistro++;
                    _transacao.Controle.NrBanco = NrBanco;
                    _transacao.Controle.Lote = NrLote;
                    _transacao.Controle.Registro = 3;
                    _transacao.Servico.NrRegistro = NrRegistro;
                    _transacao.Servico.TipoMovimento = 0;
                    _transacao.Servico.CodigoMovimento = 0;
                    _transacao.Servico.Segmento = "B";

                    // Each record starts with bank, current lot, record type 3, the sequence
                    // number and segment "B".
                    _registroB = _registroB + util.Preencher(_transacao.Controle.NrBanco, 3, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.Controle.Lote, 4, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.Controle.Registro, 1, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.Servico.NrRegistro, 5, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.Servico.Segmento, 5, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.CNAB, 3, false, true);
                    _registroB = _registroB + util.Preencher(_transacao.DadosFavorecido.TipoInscricao, 1, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.DadosFavorecido.NrCpfCnpj, 19, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.EnderecoFavorecido.Logradouro, 30, false, true);
                    _registroB = _registroB + util.Preencher(_transacao.EnderecoFavorecido.Numero, 5, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.EnderecoFavorecido.Complemento, 15, false, true);
                    _registroB = _registroB + util.Preencher(_transacao.EnderecoFavorecido.Bairro, 15, false, true);
                    _registroB = _registroB + util.Preencher(_transacao.EnderecoFavorecido.Cidade, 20, false, true);
                    _registroB = _registroB + util.Preencher(_transacao.EnderecoFavorecido.CEP, 8, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.EnderecoFavorecido.UF, 2, false, true);
                    _registroB = _registroB + util.Preencher(_transacao.Pagamento.DataVencimento, 8, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.Pagamento.ValorDocumento, 15, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.Pagamento.Abatimento, 15, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.Pagamento.Desconto, 15, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.Pagamento.Mora, 15, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.Pagamento.Multa, 15, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.CodigoDocumentoFavorecido, 15, false, true);
                    _registroB = _registroB + util.Preencher(_transacao.Aviso, 1, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.CodigoUGCentralizadoraSIAPE, 6, false, false);
                    _registroB = _registroB + util.Preencher(_transacao.CNAB, 8, false, true);

                    _segmentoB = _segmentoB + _registroB + Environment.NewLine;
                }

                // Adds this list's record count to the file-wide total used by
                // linhaTrailerArquivo.
                NrTotalRegistros = NrTotalRegistros + NrRegistro;

                return _segmentoB;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha do Segmento B.", ex);
            }
        }

        /// <summary>
        /// Writes a segment J record for each entry whose ValorTitulo is above zero. After each J
        /// record it may add a J52 record and a second J record built from the Complemento, all
        /// numbered in one sequence. As in the A builder, one controle and servico pair is shared
        /// by every Transacao and Complemento that takes the complement path. Failures are rethrown
        /// with the original message appended and no inner exception.
        /// </summary>
        public string linhaDetalheSegmentoJ(List<clsListaJ> lstSegmento)
        {
            clsControle controle = new clsControle();
            clsServico servico = new clsServico();
            string _segmentoJ = "";
            string _registroJ = "";
            // Numbering and the batch amount restart for each batch.
            NrRegistro = 0;
            VlTotalPagamentos = 0;
            try
            {
                foreach (clsListaJ _transacao in lstSegmento)
                {
                    // Entries with a zero or negative ValorTitulo are skipped entirely. They get
                    // no sequence number, no J52, no complement record and add nothing to the
                    // batch total.
                    if (_transacao.Transacao.ValorTitulo > 0)
                    {
                        _registroJ = "";
                        NrRegistro++;
                        controle.NrBanco = NrBanco;
                        controle.Lote = NrLote;
                        controle.Registro = 3;
                        servico.NrRegistro = NrRegistro;
                        servico.TipoMovimento = 0;
                        servico.CodigoMovimento = 0;
                        servico.Segmento = "J";
                        _transacao.Transacao.Controle = controle;
                        _transacao.Transacao.Servico = servico;
                        // The currency code on the entry is set to 9 before formatting, replacing
                        // any value the caller gave.
                        _transacao.Transacao.CodigoMoeda = 9;

                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.Controle.NrBanco, 3, false, false);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.Controle.Lote, 4, false, false);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.Controle.Registro, 1, false, false);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.Servico.NrRegistro, 5, false, false);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.Servico.Segmento, 1, false, true);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.Servico.TipoMovimento, 1, false, false);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.Servico.CodigoMovimento, 2, false, false);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.CodigoBarras, 44, false, false);
                        // NomeCedente and SeuNumero are trimmed and right-padded to their widths.
                        // A null value throws and ends the whole batch.
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.NomeCedente.Trim().PadRight(30), 30, false, true);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.DataVencimento, 8, false, false);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.ValorTitulo, 15, false, false);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.Desconto, 15, false, false);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.Acrescimos, 15, false, false);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.DataPagamento, 8, false, false);
                        // ValorPagamento, not ValorTitulo, is the amount added to the batch total
                        // below.
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.ValorPagamento, 15, false, false);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.QtdMoeda, 15, false, false);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.SeuNumero.Trim().PadRight(20), 20, false, true);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.NossoNumero, 20, false, true);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.CodigoMoeda, 2, false, false);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.CNAB, 6, false, true);
                        _registroJ = _registroJ + util.Preencher(_transacao.Transacao.Ocorrencia.PadRight(10, '0'), 10, false, true);

                        //Adiciona o valor total do lote
                        VlTotalPagamentos = VlTotalPagamentos + _transacao.Transacao.ValorPagamento;

                        _segmentoJ = _segmentoJ + _registroJ + Environment.NewLine;

                        //Adiciono o segmento J52 somente se for uma guia única de codigo de barras.
                        if (servicoLote.FormaPagamento == 30)
                        {
                            NrRegistro++;
                            _segmentoJ = _segmentoJ + linhaDetalheSegmentoJ52(_transacao, NrRegistro);
                        }

                        // Every entry with a positive value therefore needs a non-null
                        // Complemento. When FormaPagamento is 30, linhaDetalheSegmentoJ52 has just
                        // replaced Complemento.Controle with one whose NrBanco is "001", so the
                        // comparison is against this bank's code. Otherwise it uses whatever
                        // control the complement already carries.
                        if (_transacao.Transacao.NrBancoCodigoBarra != _transacao.Complemento.Controle.NrBanco)
                        {
                            _registroJ = "";
                            controle.NrBanco = NrBanco;
                            controle.Lote = NrLote;
                            controle.Registro = 3;
                            // The record is numbered NrRegistro + 1, and the counter is raised
                            // only after the line is appended. Continuing the example: J = 1, J52
                            // = 2, this record = 3, and NrRegistro ends at 3.
                            servico.NrRegistro = NrRegistro + 1;
                            servico.TipoMovimento = 0;
                            servico.CodigoMovimento = 0;
                            servico.Segmento = "J";
                            _transacao.Complemento.Controle = controle;
                            _transacao.Complemento.Servico = servico;

                            // This second J record carries the payer, assignor and drawer
                            // identities from the Complemento under the shared control prefix.
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.Controle.NrBanco, 3, false, false);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.Controle.Lote, 4, false, false);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.Controle.Registro, 1, false, false);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.Servico.NrRegistro, 5, false, false);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.Servico.Segmento, 1, false, true);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.CNAB, 1, false, true);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.Servico.CodigoMovimento, 2, false, false);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.CodigoRegistroOpcional, 2, false, false);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.Sacado.DadosPessoais.TipoInscricao, 1, false, false);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.Sacado.DadosPessoais.NrCpfCnpj, 15, false, false);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.Sacado.DadosPessoais.Nome.Trim().PadRight(40), 40, false, true);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.Cedente.DadosPessoais.TipoInscricao, 1, false, false);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.Cedente.DadosPessoais.NrCpfCnpj, 15, false, false);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.Cedente.DadosPessoais.Nome.Trim().PadRight(40), 40, false, true);
                            // A literal '0' fills the one-position field ahead of the drawer's
                            // number in this record.
                            _registroJ = _registroJ + util.Preencher('0', 1, false, false);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.Sacador.DadosPessoais.NrCpfCnpj, 15, false, false);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.Sacador.DadosPessoais.Nome.PadRight(40, ' '), 40, false, false);
                            _registroJ = _registroJ + util.Preencher(_transacao.Complemento.CNAB, 53, false, true);

                            _segmentoJ = _segmentoJ + _registroJ + Environment.NewLine;
                            NrRegistro++;
                        }
                    }
                }

                // J52 and complement records are included because NrRegistro was raised for each
                // of them.
                NrTotalRegistros = NrTotalRegistros + NrRegistro;

                return _segmentoJ;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha do Segmento J. " + ex.Message);
            }
        }

        /// <summary>
        /// Builds one J52 record with the sequence number the caller has already reserved. The
        /// record is returned with its own trailing newline, so the caller appends it as is. Fresh
        /// controle and servico objects are assigned to Pagamento.Complemento, replacing its
        /// previous control. The payer fields come from NrCpfCnpjEntidadeEmpresa and
        /// NomeEntidadeEmpresa rather than from NrCpfCnpj and Nome.
        /// </summary>
        private string linhaDetalheSegmentoJ52(clsListaJ Pagamento, int NumeroRegistro)
        {
            string _registroJ = "";
            try
            {
                clsControle controle = new clsControle();
                clsServico servico = new clsServico();

                controle.NrBanco = NrBanco;
                controle.Lote = NrLote;
                controle.Registro = 3;
                servico.NrRegistro = NumeroRegistro;
                servico.TipoMovimento = 0;
                servico.CodigoMovimento = 0;
                servico.Segmento = "J";
                Pagamento.Complemento.Controle = controle;
                Pagamento.Complemento.Servico = servico;

                // The prefix matches the J record: bank, lot, type 3, sequence, "J", movement type
                // and movement code.
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Controle.NrBanco, 3, false, false);
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Controle.Lote, 4, false, false);
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Controle.Registro, 1, false, false);
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Servico.NrRegistro, 5, false, false);
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Servico.Segmento, 1, false, true);
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Servico.TipoMovimento, 1, false, false);
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Servico.CodigoMovimento, 2, false, false);
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.CodigoRegistroOpcional, 2, false, false);
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Sacado.DadosPessoais.TipoInscricao, 1, false, false);
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Sacado.DadosPessoais.NrCpfCnpjEntidadeEmpresa, 15, false, false);
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Sacado.DadosPessoais.NomeEntidadeEmpresa, 40, false, true);
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Cedente.DadosPessoais.TipoInscricao, 1, false, false);

                // When the assignor's inscription type is 1, the number is formatted with both
                // Preencher flags true. Any other type uses both false, as the other numeric
                // fields do.
                if (Pagamento.Complemento.Cedente.DadosPessoais.TipoInscricao == 1)
                {
                    _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Cedente.DadosPessoais.NrCpfCnpj, 15, true, true);
                }
                else
                {
                    _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Cedente.DadosPessoais.NrCpfCnpj, 15, false, false);
                }

                // Assignor and drawer names are passed without Trim or PadRight, unlike the names
                // in the J record.
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Cedente.DadosPessoais.Nome, 40, false, true);
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Sacador.DadosPessoais.TipoInscricao, 1, false, false);
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Sacador.DadosPessoais.NrCpfCnpj, 15, false, false);
                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.Sacador.DadosPessoais.Nome, 40, false, true);

                _registroJ = _registroJ + util.Preencher(Pagamento.Complemento.CNAB, 53, false, true);

                _registroJ = _registroJ + Environment.NewLine;

                return _registroJ;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha do Segmento J-52. " + ex.Message);
            }
        }

        /// <summary>
        /// Stamps the current NrLote, record type 5, empty filler and totals onto the given
        /// trailer's existing Controle and TotalDoLote, which must be non-null, then returns it.
        /// QtdRegistros here is the file-wide NrTotalRegistros, whereas linhaTrailerLote writes
        /// NrRegistro + 2 for the current batch.
        /// </summary>
        public clsTrailerDoLote setTrailerLote(clsTrailerDoLote trailer)
        {
            trailer.Controle.NrBanco = NrBanco;
            trailer.Controle.Lote = NrLote;
            trailer.Controle.Registro = 5;
            trailer.Controle.CNAB = "";
            trailer.TotalDoLote.QtdRegistros = NrTotalRegistros;
            trailer.TotalDoLote.ValorTotal = VlTotalPagamentos;
            return trailer;
        }

        /// <summary>
        /// Builds the batch trailer from the counters left by the detail builder just run. It must
        /// follow that batch's details and come before the next batch starts. Example: three A
        /// records, each with a B complement, leave NrRegistro at 6, so the trailer reports 8. The
        /// amount is VlTotalPagamentos, and the next two numeric fields are written as 0.
        /// </summary>
        public string linhaTrailerLote(clsTrailerDoLote trailer)
        {
            string _trailerLote = "";
            clsControle controleLote = new clsControle();
            clsTotalLote totalLote = new clsTotalLote();

            // The record is built from the class's counters in fresh objects rather than from the
            // values on the trailer argument.
            controleLote.NrBanco = NrBanco;
            controleLote.Lote = NrLote;
            controleLote.Registro = 5;

            totalLote.QtdRegistros = NrRegistro + 2; //Somo + 2 devido os registros headerLote e trailerLote;
            totalLote.ValorTotal = VlTotalPagamentos;

            try
            {
                _trailerLote = _trailerLote + util.Preencher(controleLote.NrBanco, 3, false, false);
                _trailerLote = _trailerLote + util.Preencher(controleLote.Lote, 4, false, false);
                _trailerLote = _trailerLote + util.Preencher(controleLote.Registro, 1, false, false);
                _trailerLote = _trailerLote + util.Preencher("", 9, false, true);
                // The count is zero-padded to six digits as a string before Preencher; for
                // example, 8 becomes "000008".
                _trailerLote = _trailerLote + util.Preencher(totalLote.QtdRegistros.ToString().Trim().PadLeft(6, '0'), 6, false, false);
                _trailerLote = _trailerLote + util.Preencher(totalLote.ValorTotal, 18, false, false);
                _trailerLote = _trailerLote + util.Preencher(0, 18, false, false); //VlTotal de Títulos Cobranca.
                _trailerLote = _trailerLote + util.Preencher(0, 6, false, false); //Qtd Moedas
                _trailerLote = _trailerLote + util.Preencher("", 165, false, true);
                // Ten literal zeros close the record.
                _trailerLote = _trailerLote + util.Preencher(string.Empty.PadRight(10, '0'), 10, false, true);

                return _trailerLote;
            }
            catch (Exception ex)
            {
                // The caught exception is concatenated through ToString, so its type, message and
                // stack trace become part of the new message, and no InnerException is set.
                throw new Exception("Erro durante a inserção da linha header do arquivo." + ex);
            }
        }


        /// <summary>
        /// Stamps lot 9999, record type 9 and the current totals onto the given trailer and returns
        /// it. QtdRegistros here is NrTotalRegistros alone, without the header and trailer lines
        /// that linhaTrailerArquivo adds.
        /// </summary>
        public clsTrailerDoArquivo setTrailerArquivo(clsTrailerDoArquivo trailer)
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
        /// Builds the file trailer and also writes the control, totals and empty filler back onto
        /// the caller's trailer object, replacing its Controle and TotalArquivo. It must run after
        /// every batch, because it reads NrTotalLotes and NrTotalRegistros as they stand. A null
        /// trailer throws inside the try and is wrapped.
        /// </summary>
        public string linhaTrailerArquivo(clsTrailerDoArquivo trailer)
        {
            string _trailerArquivo = string.Empty;
            clsTrailerDoArquivo _trailer = new clsTrailerDoArquivo();
            clsControle controle = new clsControle();
            clsTotalArquivo total = new clsTotalArquivo();

            try
            {
                controle.NrBanco = NrBanco;
                controle.Lote = 9999;
                controle.Registro = 9;
                total.QtdLotes = NrTotalLotes; //Lotes Header, corpo e trailer.
                total.QtdRegistros = NrTotalRegistros;
                total.QtdContasConciliacao = 0;
                // Example: two batches with 6 and 4 detail records give NrTotalLotes 2 and
                // NrTotalRegistros 10, so the count is 2 * 2 + 10 + 2 = 16.
                total.QtdRegistros = (NrTotalLotes * 2 + NrTotalRegistros + 2); //(No arquivo header e trailer)
                                                                                //Header do Lote + Trailer do Lote + Header do Arquivo + Trailer do Arquivo (de todos os lotes).

                trailer.Controle = controle;
                trailer.TotalArquivo = total;
                trailer.CNAB = "";

                // The record is bank code, lot 9999, type 9, a nine-position filler, lot count,
                // record count, a reconciliation count of 0 and a 205-position filler.
                _trailerArquivo = _trailerArquivo + util.Preencher(controle.NrBanco, 3, false, false);
                _trailerArquivo = _trailerArquivo + util.Preencher(controle.Lote, 4, false, false);
                _trailerArquivo = _trailerArquivo + util.Preencher(controle.Registro, 1, false, false);
                _trailerArquivo = _trailerArquivo + util.Preencher("", 9, false, true);
                _trailerArquivo = _trailerArquivo + util.Preencher(total.QtdLotes, 6, false, false);
                _trailerArquivo = _trailerArquivo + util.Preencher(total.QtdRegistros, 6, false, false);
                _trailerArquivo = _trailerArquivo + util.Preencher(total.QtdContasConciliacao, 6, false, false);
                _trailerArquivo = _trailerArquivo + util.Preencher("", 205, false, true);

            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha header do arquivo." + ex);
            }

            return _trailerArquivo;
        }

        /// <summary>
        /// Reads a return file given as one string. The character at index 13 chooses the segment:
        /// A lines are kept, J lines are kept unless positions 17 and 18 read "52", and all others
        /// are ignored. The kept lines are then parsed into listaSegmentoA and listaSegmentoJ. A
        /// segment with no kept lines leaves its property as it was before the call.
        /// </summary>
        public void lerRetorno(string arquivo)
        {
            string tipoSegmento = "";
            // Only "\r\n" separates lines, so text that uses a bare "\n" stays one entry. Empty
            // entries are dropped.
            List<string> linhasRetorno = new List<string>(arquivo.Split(new[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries));
            lstSegmentoA = new List<string>();
            lstSegmentoJ = new List<string>();

            foreach (var linha in linhasRetorno)
            {
                try
                {
                    // A line shorter than 14 characters, or a J line shorter than 19, makes
                    // Substring throw. The catch stops the whole read with a new exception
                    // carrying only the message.
                    tipoSegmento = linha.Substring(13, 1);
                    switch (tipoSegmento)
                    {
                        case "A":
                            lstSegmentoA.Add(linha);
                            break;
                        case "J":
                            //testo se é seguimento J e diferente do J52
                            if (linha.Substring(17, 2) != "52")
                                lstSegmentoJ.Add(linha);
                            break;
                        default:
                            //Nada faço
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
                // Parsing starts only after every line is classified, so a line that fails
                // classification aborts before listaSegmentoA or listaSegmentoJ change.
                if (lstSegmentoA.Count > 0)
                {
                    listaSegmentoA = carregarRetornoA(lstSegmentoA);
                }

                if (lstSegmentoJ.Count > 0)
                {
                    listaSegmentoJ = carregarRetornoJ(lstSegmentoJ);
                }
            }
            catch (Exception ex)
            {
                // Any parse failure is rethrown with the original exception kept as
                // InnerException.
                throw new Exception("Erro: ", ex);
            }
        }

        /// <summary>
        /// Parses each segment A line by fixed zero-based offsets into new control, service,
        /// account, credit and payee objects. Integer fields go through Convert.ToInt32, which
        /// throws FormatException on non-digit text, failing the whole list. Amounts and dates go
        /// through util.convertToDouble and util.convertToDate. The local lstSegmentoA shadows the
        /// field of the same name, so the field holding raw lines is not touched.
        /// </summary>
        public List<clsSegmentoA> carregarRetornoA(List<string> retorno)
        {
            List<clsSegmentoA> lstSegmentoA = new List<clsSegmentoA>();
            try
            {
                foreach (string registro in retorno)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    clsEntidade favorecido = new clsEntidade();
                    clsConta conta = new clsConta();
                    clsCredito credito = new clsCredito();
                    clsSegmentoA linha = new clsSegmentoA();

                    // Offsets are zero-based. For example, Substring(3, 4) reads the characters at
                    // positions 3 to 6 as the lot number.
                    controle.NrBanco = registro.Substring(0, 3);
                    controle.Lote = Convert.ToInt32(registro.Substring(3, 4));
                    controle.Registro = Convert.ToInt32(registro.Substring(7, 1));
                    servico.NrRegistro = Convert.ToInt32(registro.Substring(8, 5));
                    servico.Segmento = registro.Substring(13, 1);
                    servico.TipoMovimento = Convert.ToInt32(registro.Substring(14, 1));
                    servico.CodigoMovimento = Convert.ToInt32(registro.Substring(15, 2));
                    conta.CamaraCentralizadora = Convert.ToInt32(registro.Substring(17, 3));
                    conta.NrBanco = registro.Substring(20, 3);
                    conta.NrAgencia = registro.Substring(24, 4);
                    // The account number is read from six positions starting at 35 and converted
                    // to an int, so leading zeros are lost.
                    conta.NrConta = Convert.ToInt32(registro.Substring(35, 6));
                    conta.DVConta = registro.Substring(42, 1);
                    conta.DVAgConta = registro.Substring(42, 1);
                    favorecido.Nome = registro.Substring(43, 30);
                    // The padding around SeuNumero is removed on both sides; most other text
                    // fields keep theirs.
                    credito.SeuNumero = registro.Substring(73, 20).TrimStart().TrimEnd();
                    credito.DataPagamento = util.convertToDate(registro.Substring(93, 8), true);
                    credito.TipoMoeda = registro.Substring(101, 3);
                    // The payment amount at 119 and the real amount at 162 are both 15 positions
                    // long and go through convertToDouble.
                    credito.ValorPagamento = util.convertToDouble(registro.Substring(119, 15));
                    credito.NossoNumero = registro.Substring(134, 15);
                    credito.DataRealPagamento = util.convertToDate(registro.Substring(154, 8), true);
                    credito.ValorRealPagamento = util.convertToDouble(registro.Substring(162, 15));
                    // HistoricoCC, NrDocumentoRetorno and the purpose codes are stored as raw text
                    // without trimming.
                    conta.HistoricoCC = registro.Substring(177, 18);
                    linha.NrDocumentoRetorno = registro.Substring(197, 6);
                    favorecido.NrCpfCnpj = util.convertToCpfCnpj(registro.Substring(203, 14));
                    linha.CodigoFinalidadeDOC = registro.Substring(217, 2);
                    linha.CodigoFinalidadeTED = registro.Substring(219, 5);
                    linha.Aviso = registro.Substring(229, 1);
                    // The ten-character field is trimmed on both sides (the three calls together
                    // act as Trim) before lookup. For example, "00        " becomes "00" and maps
                    // to its description. A field holding more than one code falls to
                    // setOcorrencia's default text.
                    linha.Ocorrencia = setOcorrencia(registro.Substring(230, 10).TrimStart().Trim().TrimEnd());
                    linha.Controle = controle;
                    linha.Servico = servico;
                    linha.Favorecido = favorecido;
                    linha.ContaFavorecido = conta;
                    linha.Credito = credito;
                    lstSegmentoA.Add(linha);

                }
                return lstSegmentoA;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento A.", ex);
            }
        }

        /// <summary>
        /// Parses each segment J line the same way as carregarRetornoA, with its own offsets.
        /// Positions 17 to 35 are split into bank, currency, check digit, due factor and value
        /// pieces. Only the currency code is converted to a number; the rest stay strings.
        /// DataPagamento is stored as the ToString of what convertToDate returns.
        /// </summary>
        public List<clsSegmentoJ> carregarRetornoJ(List<string> retorno)
        {
            List<clsSegmentoJ> lstSegmentoJ = new List<clsSegmentoJ>();

            try
            {
                foreach (string registro in retorno)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    clsEntidade entidade = new clsEntidade();
                    clsSegmentoJ linha = new clsSegmentoJ();

                    controle.NrBanco = registro.Substring(0, 3);
                    controle.Lote = Convert.ToInt32(registro.Substring(3, 4));
                    controle.Registro = Convert.ToInt32(registro.Substring(7, 1));
                    servico.NrRegistro = Convert.ToInt32(registro.Substring(8, 5));
                    servico.Segmento = registro.Substring(13, 1);
                    servico.TipoMovimento = Convert.ToInt32(registro.Substring(14, 1));
                    servico.CodigoMovimento = Convert.ToInt32(registro.Substring(15, 2));
                    // The bank code from the bar code is stored as text so it can be compared
                    // directly with a control's NrBanco.
                    linha.NrBancoCodigoBarra = registro.Substring(17, 3);
                    linha.CodigoMoeda = Convert.ToInt32(registro.Substring(20, 1));
                    linha.DvCodigoBarras = registro.Substring(21, 1);
                    linha.FatorDeVencimento = registro.Substring(22, 4);
                    linha.ValorCodigoBarra = registro.Substring(26, 10);
                    // NomeFavorecido, SeuNumero and NossoNumero keep their padding; only the
                    // occurrence field is trimmed.
                    linha.NomeFavorecido = registro.Substring(61, 30);
                    linha.DataDeVencimento = util.convertToDate(registro.Substring(91, 8), true);
                    linha.ValorTitulo = util.convertToDouble(registro.Substring(99, 15));
                    linha.Desconto = util.convertToDouble(registro.Substring(114, 15));
                    linha.Acrescimos = util.convertToDouble(registro.Substring(129, 15));
                    linha.DataPagamento = util.convertToDate(registro.Substring(144, 8), true).ToString();
                    linha.ValorPagamento = util.convertToDouble(registro.Substring(152, 15));
                    linha.SeuNumero = registro.Substring(182, 20);
                    linha.NossoNumero = registro.Substring(215, 15);
                    linha.Ocorrencia = setOcorrencia(registro.Substring(230, 10).TrimStart().Trim().TrimEnd());
                    linha.Controle = controle;
                    linha.Servico = servico;
                    lstSegmentoJ.Add(linha);

                }

                return lstSegmentoJ;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento A.", ex);
            }

        }

        /// <summary>
        /// Turns a two-character occurrence code into a "code - description" text and returns it
        /// upper-cased. Matching is exact and case-sensitive, so a lower-case or untrimmed code
        /// falls to the default.
        /// </summary>
        public string setOcorrencia(string codigoOcorrencia)
        {
            string Ocorrencia = "";
            switch (codigoOcorrencia)
            {
                case ("00"):
                    Ocorrencia = "00 - Crédito ou Débito Efetivado - Este código indica que o pagamento foi confirmado";
                    break;
                case ("01"):
                    Ocorrencia = "01 - Insuficiência de Fundos - Débito Não Efetuado";
                    break;
                case ("02"):
                    Ocorrencia = "02 - Crédito ou Débito Cancelado pelo Pagador/Credor";
                    break;
                case ("03"):
                    Ocorrencia = "03 - Débito Autorizado pela Agência - Efetuado";
                    break;
                case ("AA"):
                    Ocorrencia = "AA - Controle Inválido";
                    break;
                case ("AB"):
                    Ocorrencia = "AB - Tipo de Operação Inválido";
                    break;
                case ("AC"):
                    Ocorrencia = "AC - Tipo de Serviço Inválido";
                    break;
                case ("AD"):
                    Ocorrencia = "AD - Forma de Lançamento Inválida";
                    break;
                case ("AE"):
                    Ocorrencia = "AE - Tipo/Número de Inscrição Inválido";
                    break;
                case ("AF"):
                    Ocorrencia = "AF - Código de Convênio Inválido";
                    break;
                case ("AG"):
                    Ocorrencia = "AG - Agência/Conta Corrente/DV Inválido";
                    break;
                case ("AH"):
                    Ocorrencia = "AH - Nº Seqüencial do Registro no Lote Inválido";
                    break;
                case ("AI"):
                    Ocorrencia = "AI - Código de Segmento de Detalhe Inválido";
                    break;
                case ("AJ"):
                    Ocorrencia = "AJ - Tipo de Movimento Inválido";
                    break;
                case ("AK"):
                    Ocorrencia = "AK - Código da Câmara de Compensação do Banco Favorecido/Depositário Inválido";
                    break;
                case ("AL"):
                    Ocorrencia = "AL - Código do Banco Favorecido ou Depositário Inválido";
                    break;
                case ("AM"):
                    Ocorrencia = "AM - Agência Mantenedora da Conta Corrente do Favorecido Inválida";
                    break;
                case ("AN"):
                    Ocorrencia = "AN - Conta Corrente/DV do Favorecido Inválido";
                    break;
                case ("AO"):
                    Ocorrencia = "AO - Nome do Favorecido Não Informado";
                    break;
                case ("AP"):
                    Ocorrencia = "AP - Data Lançamento Inválido";
                    break;
                case ("AQ"):
                    Ocorrencia = "AQ - Tipo/Quantidade da Moeda Inválido";
                    break;
                case ("AR"):
                    Ocorrencia = "AR - Valor do Lançamento Inválido";
                    break;
                case ("AS"):
                    Ocorrencia = "AS - Aviso ao Favorecido - Identificação Inválida";
                    break;
                case ("AT"):
                    Ocorrencia = "AT - Tipo/Número de Inscrição do Favorecido Inválido";
                    break;
                case ("AU"):
                    Ocorrencia = "AU - Logradouro do Favorecido Não Informado";
                    break;
                case ("AV"):
                    Ocorrencia = "AV - Nº do Local do Favorecido Não Informado";
                    break;
                case ("AW"):
                    Ocorrencia = "AW - Cidade do Favorecido Não Informada";
                    break;
                case ("AX"):
                    Ocorrencia = "AX - CEP/Complemento do Favorecido Inválido";
                    break;
                case ("AY"):
                    Ocorrencia = "AY - Sigla do Estado do Favorecido Inválida";
                    break;
                case ("AZ"):
                    Ocorrencia = "AZ - Código/Nome do Banco Depositário Inválido";
                    break;
                case ("BA"):
                    Ocorrencia = "BA - Código/Nome da Agência Depositária Não Informado";
                    break;
                case ("BB"):
                    Ocorrencia = "BB - Seu Número Inválido";
                    break;
                case ("BC"):
                    Ocorrencia = "BC - Nosso Número Inválido";
                    break;
                case ("BD"):
                    Ocorrencia = "BD - Inclusão Efetuada com Sucesso";
                    break;
                case ("BE"):
                    Ocorrencia = "BE - Alteração Efetuada com Sucesso";
                    break;
                case ("BF"):
                    Ocorrencia = "BF - Exclusão Efetuada com Sucesso";
                    break;
                case ("BG"):
                    Ocorrencia = "BG - Agência/Conta Impedida Legalmente";
                    break;
                case ("BH"):
                    Ocorrencia = "BH - Empresa não pagou salário";
                    break;
                case ("BI"):
                    Ocorrencia = "BI - Falecimento do mutuário";
                    break;
                case ("BJ"):
                    Ocorrencia = "BJ - Empresa não enviou remessa do mutuário";
                    break;
                case ("BK"):
                    Ocorrencia = "BK - Empresa não enviou remessa no vencimento";
                    break;
                case ("BL"):
                    Ocorrencia = "BL - Valor da parcela inválida";
                    break;
                case ("BM"):
                    Ocorrencia = "BM - Identificação do contrato inválida";
                    break;
                case ("BN"):
                    Ocorrencia = "BN - Operação de Consignação Incluída com Sucesso";
                    break;
                case ("BO"):
                    Ocorrencia = "BO - Operação de Consignação Alterada com Sucesso";
                    break;
                case ("BP"):
                    Ocorrencia = "BP - Operação de Consignação Excluída com Sucesso";
                    break;
                case ("BQ"):
                    Ocorrencia = "BQ - Operação de Consignação Liquidada com Sucesso";
                    break;
                case ("BR"):
                    Ocorrencia = "BR - Reativação Efetuada com Sucesso";
                    break;
                case ("BS"):
                    Ocorrencia = "BS - Suspensão Efetuada com Sucesso";
                    break;
                case ("CA"):
                    Ocorrencia = "CA - Código de Barras - Código do Banco Inválido";
                    break;
                case ("CB"):
                    Ocorrencia = "CB - Código de Barras - Código da Moeda Inválido";
                    break;
                case ("CC"):
                    Ocorrencia = "CC - Código de Barras - Dígito Verificador Geral Inválido";
                    break;
                case ("CD"):
                    Ocorrencia = "CD - Código de Barras - Valor do Título Inválido";
                    break;
                case ("CE"):
                    Ocorrencia = "CE - Código de Barras - Campo Livre Inválido";
                    break;
                case ("CF"):
                    Ocorrencia = "CF - Valor do Documento Inválido";
                    break;
                case ("CG"):
                    Ocorrencia = "CG - Valor do Abatimento Inválido";
                    break;
                case ("CH"):
                    Ocorrencia = "CH - Valor do Desconto Inválido";
                    break;
                case ("CI"):
                    Ocorrencia = "CI - Valor de Mora Inválido";
                    break;
                case ("CJ"):
                    Ocorrencia = "CJ - Valor da Multa Inválido";
                    break;
                case ("CK"):
                    Ocorrencia = "CK - Valor do IR Inválido";
                    break;
                case ("CL"):
                    Ocorrencia = "CL - Valor do ISS Inválido";
                    break;
                case ("CM"):
                    Ocorrencia = "CM - Valor do IOF Inválido";
                    break;
                case ("CN"):
                    Ocorrencia = "CN - Valor de Outras Deduções Inválido";
                    break;
                case ("CO"):
                    Ocorrencia = "CO - Valor de Outros Acréscimos Inválido";
                    break;
                case ("CP"):
                    Ocorrencia = "CP - Valor do INSS Inválido";
                    break;
                case ("HA"):
                    Ocorrencia = "HA - Lote Não Aceito";
                    break;
                case ("HB"):
                    Ocorrencia = "HB - Inscrição da Empresa Inválida para o Contrato";
                    break;
                case ("HC"):
                    Ocorrencia = "HC - Convênio com a Empresa Inexistente/Inválido para o Contrato";
                    break;
                case ("HD"):
                    Ocorrencia = "HD - Agência/Conta Corrente da Empresa Inexistente/Inválido para o Contrato";
                    break;
                case ("HE"):
                    Ocorrencia = "HE - Tipo de Serviço Inválido para o Contrato";
                    break;
                case ("HF"):
                    Ocorrencia = "HF - Conta Corrente da Empresa com Saldo Insuficiente";
                    break;
                case ("HG"):
                    Ocorrencia = "HG - Lote de Serviço Fora de Seqüência";
                    break;
                case ("HH"):
                    Ocorrencia = "HH - Lote de Serviço Inválido";
                    break;
                case ("HI"):
                    Ocorrencia = "HI - Arquivo não aceito";
                    break;
                case ("HJ"):
                    Ocorrencia = "HJ - Tipo de Registro Inválido";
                    break;
                case ("HK"):
                    Ocorrencia = "HK - Código Remessa / Retorno Inválido";
                    break;
                case ("HL"):
                    Ocorrencia = "HL - Versão de layout inválida";
                    break;
                case ("HM"):
                    Ocorrencia = "HM - Mutuário não identificado";
                    break;
                case ("HN"):
                    Ocorrencia = "HN - Tipo do beneficio não permite empréstimo";
                    break;
                case ("HO"):
                    Ocorrencia = "HO - Beneficio cessado/suspenso";
                    break;
                case ("HP"):
                    Ocorrencia = "HP - Beneficio possui representante legal";
                    break;
                case ("HQ"):
                    Ocorrencia = "HQ - Beneficio é do tipo PA (Pensão alimentícia)";
                    break;
                case ("HR"):
                    Ocorrencia = "HR - Quantidade de contratos permitida excedida";
                    break;
                case ("HS"):
                    Ocorrencia = "HS - Beneficio não pertence ao Banco informado";
                    break;
                case ("HT"):
                    Ocorrencia = "HT - Início do desconto informado já ultrapassado";
                    break;
                case ("HU"):
                    Ocorrencia = "HU - Número da parcela inválida";
                    break;
                case ("HV"):
                    Ocorrencia = "HV - Quantidade de parcela inválida";
                    break;
                case ("HW"):
                    Ocorrencia = "HW - Margem consignável excedida para o mutuário dentro do prazo do contrato";
                    break;
                case ("HX"):
                    Ocorrencia = "HX - Empréstimo já cadastrado";
                    break;
                case ("HY"):
                    Ocorrencia = "HY - Empréstimo inexistente";
                    break;
                case ("HZ"):
                    Ocorrencia = "HZ - Empréstimo já encerrado";
                    break;
                case ("H1"):
                    Ocorrencia = "H1 - Arquivo sem trailer";
                    break;
                case ("H2"):
                    Ocorrencia = "H2 - Mutuário sem crédito na competência";
                    break;
                case ("H3"):
                    Ocorrencia = "H3 - Não descontado – outros motivos";
                    break;
                case ("H4"):
                    Ocorrencia = "H4 - Retorno de Crédito não pago";
                    break;
                case ("H5"):
                    Ocorrencia = "H5 - Cancelamento de empréstimo retroativo";
                    break;
                case ("H6"):
                    Ocorrencia = "H6 - Outros Motivos de Glosa";
                    break;
                case ("H7"):
                    Ocorrencia = "H7 - Margem consignável excedida para o mutuário acima do prazo do contrato";
                    break;
                case ("H8"):
                    Ocorrencia = "H8 - Mutuário desligado do empregador";
                    break;
                case ("H9"):
                    Ocorrencia = "H9 - Mutuário afastado por licença";
                    break;
                case ("IA"):
                    Ocorrencia = "IA - Primeiro nome do mutuário diferente do primeiro nome do movimento do censo ou diferente da base de Titular do Benefício";
                    break;
                case ("IB"):
                    Ocorrencia = "IB - Benefício suspenso/cessado pela APS ou Sisobi";
                    break;
                case ("IC"):
                    Ocorrencia = "IC - Benefício suspenso por dependência de cálculo";
                    break;
                case ("ID"):
                    Ocorrencia = "ID - Benefício suspenso/cessado pela inspetoria/auditoria";
                    break;
                case ("IE"):
                    Ocorrencia = "IE - Benefício bloqueado para empréstimo pelo beneficiário";
                    break;
                case ("IF"):
                    Ocorrencia = "IF - Benefício bloqueado para empréstimo por TBM";
                    break;
                case ("IG"):
                    Ocorrencia = "IG - Benefício está em fase de concessão de PA ou desdobramento";
                    break;
                case ("IH"):
                    Ocorrencia = "IH - Benefício cessado por óbito";
                    break;
                case ("II"):
                    Ocorrencia = "II - Benefício cessado por fraude";
                    break;
                case ("IJ"):
                    Ocorrencia = "IJ - Benefício cessado por concessão de outro benefício";
                    break;
                case ("IK"):
                    Ocorrencia = "IK - Benefício cessado: estatutário transferido para órgão de origem";
                    break;
                case ("IL"):
                    Ocorrencia = "IL - Empréstimo suspenso pela APS";
                    break;
                case ("IM"):
                    Ocorrencia = "IM - Empréstimo cancelado pelo banco";
                    break;
                case ("IN"):
                    Ocorrencia = "IN - Crédito transformado em PAB";
                    break;
                case ("IO"):
                    Ocorrencia = "IO - Término da consignação foi alterado";
                    break;
                case ("IP"):
                    Ocorrencia = "IP - Fim do empréstimo ocorreu durante período de suspensão ou concessão";
                    break;
                case ("IQ"):
                    Ocorrencia = "IQ - Empréstimo suspenso pelo banco";
                    break;
                case ("TA"):
                    Ocorrencia = "TA - Lote Não Aceito - Totais do Lote com Diferença";
                    break;
                case ("YA"):
                    Ocorrencia = "YA - Título Não Encontrado";
                    break;
                case ("YB"):
                    Ocorrencia = "YB - Identificador Registro Opcional Inválido";
                    break;
                case ("YC"):
                    Ocorrencia = "YC - Código Padrão Inválido";
                    break;
                case ("YD"):
                    Ocorrencia = "YD - Código de Ocorrência Inválido";
                    break;
                case ("YE"):
                    Ocorrencia = "YE - Complemento de Ocorrência Inválido";
                    break;
                case ("YF"):
                    Ocorrencia = "YF - Alegação já Informada";
                    break;
                case ("ZA"):
                    Ocorrencia = "ZA - Agência / Conta do Favorecido Substituída";
                    break;
                case ("ZB"):
                    Ocorrencia = "ZB - Divergência entre o primeiro e último nome do beneficiário versus primeiro e último nome na Receita Federal";
                    break;
                case ("ZC"):
                    Ocorrencia = "ZC - Confirmação de Antecipação de Valor";
                    break;
                case ("ZD"):
                    Ocorrencia = "ZD - Antecipação parcial de valor";
                    break;
                // Unknown codes keep the code itself in front of the fixed text. For example, "ZZ"
                // returns "ZZ - OCORRÊNCIA NÃO CADASTRADA.".
                default:
                    Ocorrencia = codigoOcorrencia + " - Ocorrência não cadastrada.";
                    break;
            }
            // ToUpper uses the current culture, so accented letters keep their accents in upper
            // case. For example, "Crédito" becomes "CRÉDITO".
            return Ocorrencia.ToUpper();
        }
    }
}
