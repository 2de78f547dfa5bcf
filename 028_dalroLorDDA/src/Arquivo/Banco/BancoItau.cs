/*
 * Builds outgoing payment files as fixed-width lines for bank code 341, and parses returned files
 * back into segment objects. gerarRemessa drives generation: a file header, then for each
 * non-empty batch a batch header from linhaLote, the detail lines from the matching segment writer
 * and a batch trailer, and last a file trailer. Instance counters (NrLote, NrRegistro,
 * NrTotalRegistros, NrRegistrosInicioLote, VlTotalPagamentos) and the servicoLote cached by
 * linhaLote carry state between these calls, so each batch header must be written before its
 * details and its trailer. lerRetorno groups returned lines by the segment letter at index 13 and
 * hands each group to a carregarRetorno method, which reads fixed offsets and turns the occurrence
 * code into text through setOcorrencia.
 */
using System;
using System.Collections.Generic;
using dalroLor_DDA;
using dalroLor_DDA.Layout.ControleServico;
using dalroLor_DDA.Entidade;
using dalroLor_DDA.ContaBancaria;
using dalroLor_DDA.Layout.HeaderArquivo;
using dalroLor_DDA.Layout.HeaderLote;
using dalroLor_DDA.Layout.TrailerLote;
using dalroLor_DDA.Layout.TrailerArquivo;
using dalroLor_DDA.ServicosBancarios.Segmento_A;
using dalroLor_DDA.ServicosBancarios.Segmento_B;
using dalroLor_DDA.ServicosBancarios.Segmento_J;
using dalroLor_DDA.Utilidades;
using dalroLor_DDA.DDA.ServicosBancarios.Segmento_O;
using dalroLor_DDA.DDA.ServicosBancarios.Segmento_N;
using dalroLor_DDA.Interfaces;
namespace dalroLor_DDA.Arquivo.Banco
{

    /// <summary>
    /// Implements IBanco for bank 341. The instance holds state across calls: counters and cached
    /// header objects are overwritten by each call rather than passed between methods, so
    /// interleaving two generations on one instance mixes their numbering.
    /// </summary>
    public class BancoItau : IBanco
    {
        /// <summary>
        /// Raw return lines grouped by segment letter. lerRetorno replaces all four lists with new
        /// ones on every call, before parsing them into the typed lists below.
        /// </summary>
        public List<string> lstSegmentoA;
        public List<string> lstSegmentoJ;

        public List<string> lstSegmentoO;

        public List<string> lstSegmentoN;

        /// <summary>
        /// Typed segment lists. The constructors seed the A and J lists with one item each.
        /// lerRetorno replaces a list only when the return file held at least one line of that
        /// segment; otherwise the earlier contents stay in place.
        /// </summary>
        private List<clsSegmentoA> _listaSegmentoA;
        public List<clsSegmentoA> listaSegmentoA
        {
            get { return _listaSegmentoA; }
            set { _listaSegmentoA = value; }
        }

        private List<clsSegmentoJ> _listaSegmentoJ;
        public List<clsSegmentoJ> listaSegmentoJ
        {
            get { return _listaSegmentoJ; }
            set { _listaSegmentoJ = value; }
        }

        private List<dalroLor_DDA.DDA.ServicosBancarios.Segmento_O.SegmentoO> _listaSegmentoO;

        public List<dalroLor_DDA.DDA.ServicosBancarios.Segmento_O.SegmentoO> listaSegmentoO
        {
            get { return _listaSegmentoO; }
            set { _listaSegmentoO = value; }
        }

        private List<dalroLor_DDA.DDA.ServicosBancarios.Segmento_N.SegmentoN> _listaSegmentoN;

        public List<dalroLor_DDA.DDA.ServicosBancarios.Segmento_N.SegmentoN> listaSegmentoN
        {
            get { return _listaSegmentoN; }
            set { _listaSegmentoN = value; }
        }

        /// <summary>
        /// These counters live on the instance and are shared by every batch of one gerarRemessa
        /// call. gerarRemessa resets NrLote and NrTotalRegistros at the start of each call, and
        /// linhaLote resets VlTotalPagamentos at the start of each batch.
        /// </summary>
        protected int NrLote;
        protected int NrTotalLotes;
        /// <summary>
        /// Sequence number of the detail line inside the current batch. Each detail writer sets it
        /// to 0 before its loop and increments it per record, so numbering restarts at 1 in every
        /// batch.
        /// </summary>
        protected int NrRegistro;
        protected int NrTotalRegistros;
        /// <summary>
        /// Value of NrTotalRegistros captured by linhaLote just before the batch header counts
        /// itself. The batch trailers subtract it to get the batch's own line count.
        /// </summary>
        private int NrRegistrosInicioLote;
        protected double VlTotalPagamentos;
        /// <summary>
        /// Bank code written as the first three characters of every generated line.
        /// linhaDetalheSegmentoA also compares the payee bank against it to choose the agency and
        /// account layout.
        /// </summary>
        protected const string NrBanco = "341";
        protected int layoutLote = 42;

        /// <summary>
        /// Formatting helper used for every fixed-width field written. It also supplies the
        /// convertTo conversions used when reading returns.
        /// </summary>
        protected clsUtils util = new clsUtils();
        /// <summary>
        /// controleArquivo through enderecoEmpresa start as empty instances. linhaHeaderArquivo and
        /// linhaLote replace them with the caller's own header objects, so after a header is
        /// written they alias those objects rather than copies.
        /// </summary>
        protected clsControle controleArquivo = new clsControle();
        protected clsEmpresa empresaArquivo = new clsEmpresa();
        protected clsConta conta = new clsConta();
        protected clsInformacaoDoArquivo infoArquivo = new clsInformacaoDoArquivo();
        protected clsControle controleLote = new clsControle();
        protected clsServicoLote servicoLote = new clsServicoLote();
        protected clsEmpresa dadosEmpresa = new clsEmpresa();
        protected clsConta contaEmpresa = new clsConta();
        protected clsEndereco enderecoEmpresa = new clsEndereco();
        protected clsTrailerDoLote trailerLote = new clsTrailerDoLote();
        protected clsTrailerDoArquivo trailerArquivo = new clsTrailerDoArquivo();

        public BancoItau()
        {

        }

        /// <summary>
        /// Field initializers leave the backing lists null, so this check always creates a new list
        /// and the argument becomes its only item. A null argument is stored as a null entry.
        /// </summary>
        public BancoItau(clsSegmentoA segA)
        {
            if (this.listaSegmentoA == null)
                this.listaSegmentoA = new List<clsSegmentoA>();
            this.listaSegmentoA.Add(segA);
        }

        public BancoItau(clsSegmentoJ segJ)
        {
            if (this.listaSegmentoJ == null)
                this.listaSegmentoJ = new List<clsSegmentoJ>();
            this.listaSegmentoJ.Add(segJ);
        }

        /// <summary>
        /// Seeds both typed lists with one item each. The two lists are independent, and a null
        /// argument is stored as a null entry.
        /// </summary>
        public BancoItau(clsSegmentoA segA, clsSegmentoJ segJ)
        {
            if (this.listaSegmentoA == null)
                this.listaSegmentoA = new List<clsSegmentoA>();
            if (this.listaSegmentoJ == null)
                this.listaSegmentoJ = new List<clsSegmentoJ>();
            this.listaSegmentoA.Add(segA);
            this.listaSegmentoJ.Add(segJ);
        }

        ~BancoItau()
        {
        }

        //Método que retorna a string do segmento O, concatenada em uma unica string
        private string GetSegmentoO(List<dalroLor_DDA.DDA.ServicosBancarios.Segmento_O.ListaO> segmentoList)
        {
            // Writes one Segment O line per entry, each ended with Environment.NewLine, and
            // returns the concatenation; the field widths on each line sum to 240. One controle
            // and one servico are created here and reused. They are overwritten at the top of each
            // iteration and attached to the current transaction before its fields are read back,
            // so each line carries the current batch number and sequence. An empty list returns an
            // empty string and still resets NrRegistro.
            clsControle controle = new clsControle();
            clsServico servico = new clsServico();
            string detalheSegmentoO = string.Empty;
            string log = string.Empty;
            this.NrRegistro = 0;

            try
            {
                foreach (var pagamento in segmentoList)
                {
                    log = string.Empty;
                    this.NrRegistro++;
                    controle.NrBanco = NrBanco;
                    controle.Lote = this.NrLote;
                    controle.Registro = 3;
                    servico.NrRegistro = this.NrRegistro;
                    servico.TipoMovimento = 0;
                    servico.Segmento = "O";
                    // The line is built from the transaction's Controle and Servico properties
                    // rather than from the locals. They are replaced first, and the caller's
                    // transaction objects are changed as a side effect.
                    pagamento.Transacao.Controle = controle;
                    pagamento.Transacao.Servico = servico;
                    log += util.Preencher(pagamento.Transacao.Controle.NrBanco, 3, false, false);
                    log += util.Preencher(pagamento.Transacao.Controle.Lote, 4, false, false);
                    log += util.Preencher(pagamento.Transacao.Controle.Registro, 1, false, false);
                    log += util.Preencher(pagamento.Transacao.Servico.NrRegistro, 5, false, false);
                    log += util.Preencher(pagamento.Transacao.Servico.Segmento, 1, false, true);
                    log += util.Preencher(pagamento.Transacao.Servico.TipoMovimento, 3, false, false);
                    // The bar code takes 48 characters starting at index 17, the same slice
                    // carregarRetornoO reads back as CodigoBarras.
                    log += util.Preencher(pagamento.Transacao.CodigoBarras, 48, false, true);
                    log += util.Preencher(pagamento.Transacao.NomeConcessionaria, 30, true, true);
                    log += util.Preencher(pagamento.Transacao.DataVencimento, 8, false, true);
                    log += util.Preencher(pagamento.Transacao.Moeda, 3, false, false);
                    // Fifteen zeros sit between Moeda and ValorTitulo, which puts ValorTitulo at
                    // index 121 (3+4+1+5+1+3+48+30+8+3+15). carregarRetornoO reads it back at that
                    // index.
                    log += util.Preencher(0, 15, false, false);
                    log += util.Preencher(pagamento.Transacao.ValorTitulo, 15, false, false);
                    log += util.Preencher(pagamento.Transacao.DataPagamento, 8, false, true);
                    log += util.Preencher(pagamento.Transacao.ValorPago, 15, false, false);
                    log += util.Preencher(" ", 3, true, true); //brancos
                    log += util.Preencher(pagamento.Transacao.NumeroNotaFiscal, 9, false, false);
                    log += util.Preencher(" ", 3, true, true); //brancos
                    log += util.Preencher(pagamento.Transacao.SeuNumero, 20, false, false);
                    log += util.Preencher(" ", 21, true, true); //brancos
                    log += util.Preencher(pagamento.Transacao.NossoNumero, 15, false, true);
                    log += util.Preencher(pagamento.Transacao.Ocorrencia, 10, false, true);
                    // The batch total sums ValorTitulo, not ValorPago. When the two differ, the
                    // trailer reflects the face values.
                    this.VlTotalPagamentos += pagamento.Transacao.ValorTitulo;
                    this.NrTotalRegistros++;
                    // NrTotalRegistros is raised once per line so the batch and file trailers can
                    // count it.
                    detalheSegmentoO = detalheSegmentoO + log + Environment.NewLine;
                }

                return detalheSegmentoO;
            }
            catch (Exception ex)
            {

                // The new exception carries the original message text appended to the Segment O
                // prefix, without the original exception attached as inner.
                throw new Exception("Erro durante a inserção da linha do Segmento O." + ex.Message);
            }

        }

        /// <summary>
        /// Writes one Segment N line per entry. After the common 17-character prefix, 178
        /// characters come from one tax annex chosen in this order: Anexo17 when it is set,
        /// otherwise Anexo16_18, otherwise AnexoC35. If all three are null, no annex block is
        /// written and the line continues directly with SeuNumero. Each annex block adds its own
        /// amount to VlTotalPagamentos.
        /// </summary>
        private string GetSegmentoN(List<dalroLor_DDA.DDA.ServicosBancarios.Segmento_N.ListaN> segmentoList)
        {
            clsControle controle = new clsControle();
            clsServico servico = new clsServico();
            string detalheSegmentoN = string.Empty;
            string log = string.Empty;
            this.NrRegistro = 0;

            try
            {
                foreach (var pagamento in segmentoList)
                {
                    log = string.Empty;
                    this.NrRegistro++;
                    controle.NrBanco = NrBanco;
                    controle.Lote = this.NrLote;
                    controle.Registro = 3;
                    servico.NrRegistro = this.NrRegistro;
                    servico.TipoMovimento = 0;
                    servico.Segmento = "N";
                    pagamento.Transacao.Controle = controle; //define o controle de segmento no objeto
                    pagamento.Transacao.Servico = servico; //define o controle de segmento no objeto
                    log += util.Preencher(pagamento.Transacao.Controle.NrBanco, 3, false, false);
                    log += util.Preencher(pagamento.Transacao.Controle.Lote, 4, false, false);
                    log += util.Preencher(pagamento.Transacao.Controle.Registro, 1, false, false);
                    log += util.Preencher(pagamento.Transacao.Servico.NrRegistro, 5, false, false);
                    log += util.Preencher(pagamento.Transacao.Servico.Segmento, 1, false, true);
                    // Here the movement field is one 3-character value, where the A, J and J-52
                    // writers split it into a 1-character type and a 2-character code. The prefix
                    // is 17 characters either way.
                    log += util.Preencher(pagamento.Transacao.Servico.TipoMovimento, 3, false, false);
                    if (pagamento.Transacao.Anexo17 == null)
                    {
                        if (pagamento.Transacao.Anexo16_18 != null)
                        {
                            log += util.Preencher(pagamento.Transacao.Anexo16_18.identificacaoTributo, 2, false, false);
                            log += util.Preencher(pagamento.Transacao.Anexo16_18.codigoReceita, 4, false, false);
                            log += util.Preencher(pagamento.Transacao.Anexo16_18.tipoInscricao, 1, false, false);
                            // Dots, slashes and hyphens are stripped, so a formatted value such as
                            // 12.345.678/0001-90 becomes the 14 digits 12345678000190. A null
                            // value throws here, and the method wraps that exception.
                            log += util.Preencher(pagamento.Transacao.Anexo16_18.cpfCnpjContribuinte.Replace(".", "").Replace("/", "").Replace("-", ""), 14, false, false);
                            log += util.Preencher(pagamento.Transacao.Anexo16_18.periodoApuracao, 8, false, false);
                            log += util.Preencher(pagamento.Transacao.Anexo16_18.numeroReferencia, 17, false, false);
                            log += util.Preencher(pagamento.Transacao.Anexo16_18.valorPrincipal, 14, false, false);
                            // Two 14-digit zero fields follow the principal amount, which places
                            // valorTotal at index 17+88 = 105 in the line.
                            log += util.Preencher(0, 14, false, false);
                            log += util.Preencher(0, 14, false, false);
                            log += util.Preencher(pagamento.Transacao.Anexo16_18.valorTotal, 14, false, false);
                            log += util.Preencher(pagamento.Transacao.Anexo16_18.dataVencimento, 8, false, false);
                            log += util.Preencher(pagamento.Transacao.Anexo16_18.dataPagamento, 8, false, false);
                            log += util.Preencher(" ", 30, true, true); //brancos
                            log += util.Preencher(pagamento.Transacao.Anexo16_18.nomeContribuinte, 30, false, false);
                            // Only valorPrincipal enters the batch total for this annex, although
                            // valorTotal is also written on the line.
                            this.VlTotalPagamentos += pagamento.Transacao.Anexo16_18.valorPrincipal;
                        }
                        else if (pagamento.Transacao.AnexoC35 != null)
                        {
                            log += util.Preencher(pagamento.Transacao.AnexoC35.identificacaoTributo, 2, false, false);
                            log += util.Preencher(pagamento.Transacao.AnexoC35.codigoReceita, 4, false, false);
                            log += util.Preencher(pagamento.Transacao.AnexoC35.tipoInscricao, 1, false, false);
                            log += util.Preencher(pagamento.Transacao.AnexoC35.cpfCnpjContribuinte.Replace(".", "").Replace("/", "").Replace("-", ""), 14, false, false);
                            log += util.Preencher(pagamento.Transacao.AnexoC35.codigoBarras, 48, false, false);
                            log += util.Preencher(pagamento.Transacao.AnexoC35.identificadorFGTS, 16, false, false);
                            log += util.Preencher(pagamento.Transacao.AnexoC35.lacreConectividadeSocial, 9, false, false);
                            log += util.Preencher(pagamento.Transacao.AnexoC35.digitoLacreConectividadeSocial, 2, false, false);
                            log += util.Preencher(pagamento.Transacao.AnexoC35.nomeContribuinte, 30, true, true); //brancos
                            log += util.Preencher(pagamento.Transacao.AnexoC35.dataPagamento, 8, false, false);
                            log += util.Preencher(pagamento.Transacao.AnexoC35.valorPagamento, 14, false, false);
                            log += util.Preencher(pagamento.Transacao.AnexoC35.complementoregistro, 30, true, true); //brancos
                            this.VlTotalPagamentos += pagamento.Transacao.AnexoC35.valorPagamento;
                        }
                    }
                    else
                    {
                        log += util.Preencher(pagamento.Transacao.Anexo17.identificacaoTributo, 2, false, false);
                        log += util.Preencher(pagamento.Transacao.Anexo17.codigoPagamento, 4, false, false);
                        log += util.Preencher(pagamento.Transacao.Anexo17.mesAnoCompetencia, 6, false, false);
                        log += util.Preencher(pagamento.Transacao.Anexo17.cnpjContribuinte.Replace(".", "").Replace("/", "").Replace("-", ""), 14, false, false);
                        log += util.Preencher(pagamento.Transacao.Anexo17.valorInss, 14, false, false);
                        log += util.Preencher(pagamento.Transacao.Anexo17.ValorOutrasEntidades, 14, false, false);
                        log += util.Preencher(0, 14, false, false);
                        log += util.Preencher(pagamento.Transacao.Anexo17.valorArrecadado, 14, false, false);
                        log += util.Preencher(pagamento.Transacao.Anexo17.dataArrecadacao, 8, false, false);
                        log += util.Preencher(" ", 8, true, true); //brancos
                        log += util.Preencher(" ", 50, true, true); //brancos
                        log += util.Preencher(pagamento.Transacao.Anexo17.nomeContribuinte, 30, false, false);
                        // For Anexo17 the batch total uses valorPagamento. The amount slot on the
                        // line is filled from valorArrecadado.
                        this.VlTotalPagamentos += pagamento.Transacao.Anexo17.valorPagamento;
                    }

                    // The three closing fields are shared by every annex branch. After any annex
                    // they start at index 195, where carregarRetornoN reads SeuNumero.
                    log += util.Preencher(pagamento.Transacao.SeuNumero, 20, false, false);
                    log += util.Preencher(pagamento.Transacao.NossoNumero, 15, false, true);
                    log += util.Preencher(pagamento.Transacao.Ocorrencia, 10, false, true);
                    this.NrTotalRegistros++;

                    detalheSegmentoN = detalheSegmentoN + log + Environment.NewLine;
                }

                return detalheSegmentoN;
            }
            catch (Exception ex)
            {

                throw new Exception("Erro durante a inserção da linha do Segmento N." + ex.Message);
            }
        }
        /// <summary>
        /// Appends a complete O batch to strRemessa and returns the longer string. NrLote is
        /// advanced first so the header, the details and the trailer all carry the new batch
        /// number. The trailer comes last because its count and total depend on what the detail
        /// writer accumulated.
        /// </summary>
        private string GetContentRemessa(dalroLor_DDA.DDA.ServicosBancarios.Segmento_O.LoteO lote, string strRemessa)
        {

            this.NrLote += 1;
            strRemessa = strRemessa + this.linhaLote(lote.HeaderLote) + Environment.NewLine;
            strRemessa += this.GetSegmentoO(lote.Transacoes);
            this.NrTotalLotes += this.NrLote;
            strRemessa = strRemessa + this.linhaTrailerLote(lote.TrailerLote) + Environment.NewLine;

            return strRemessa;
        }
        /// <summary>
        /// Follows the same sequence as GetContentRemessa for an N batch. The difference is the
        /// trailer from linhaTrailerLoteN, which splits the batch amount across several
        /// 14-character fields.
        /// </summary>
        private string GetContentRemessaLoteN(dalroLor_DDA.DDA.ServicosBancarios.Segmento_N.LoteN lote, string strRemessa)
        {

            this.NrLote += 1;
            strRemessa = strRemessa + this.linhaLote(lote.HeaderLote) + Environment.NewLine;
            strRemessa += this.GetSegmentoN(lote.Transacoes);
            this.NrTotalLotes += this.NrLote;
            strRemessa = strRemessa + this.linhaTrailerLoteN(lote.TrailerLote) + Environment.NewLine;

            return strRemessa;
        }
        /// <summary>
        /// Builds the whole outgoing file as one string. All four batch arguments and their
        /// Transacoes must be non-null, because each Count is read; a null one raises an exception
        /// that is rewrapped with the generation message. When every batch is empty the result is
        /// an empty string with no header or trailer. Batches are numbered in the order they are
        /// written: with A empty and J and N filled, J becomes batch 1 and N batch 2.
        /// </summary>
        public string gerarRemessa(
            clsHeaderDoArquivo headerArquivo,
            clsLoteA LoteA,
            clsLoteJ LoteJ,
            LoteO loteO,
            LoteN loteN,
            clsTrailerDoArquivo trailerArquivo)
        {
            string strLinhaRemessa = "";
            this.NrLote = 0;
            this.NrTotalRegistros = 0;

            try
            {
                if (LoteA.Transacoes.Count > 0 || LoteJ.Transacoes.Count > 0 || loteO.Transacoes.Count > 0 || loteN.Transacoes.Count > 0)
                {
                    // The file header counts itself, so NrTotalRegistros is 1 before the first
                    // batch starts.
                    strLinhaRemessa = strLinhaRemessa + this.linhaHeaderArquivo(headerArquivo) + Environment.NewLine;

                    // Each batch that has transactions is written in turn, in the order A, J, O, N.
                    if (LoteA.Transacoes.Count > 0)
                    {
                        // A and J batches are written inline rather than through
                        // GetContentRemessa. Both close with linhaTrailerLote.
                        this.NrLote += 1;
                        strLinhaRemessa = strLinhaRemessa + this.linhaLote(LoteA.headerLote) + Environment.NewLine;
                        strLinhaRemessa += this.linhaDetalheSegmentoA(LoteA.Transacoes);
                        this.NrTotalLotes += this.NrLote;
                        strLinhaRemessa = strLinhaRemessa + this.linhaTrailerLote(LoteA.trailerLote) + Environment.NewLine;
                    }

                    if (LoteJ.Transacoes.Count > 0)
                    {
                        this.NrLote += 1;
                        strLinhaRemessa = strLinhaRemessa + this.linhaLote(LoteJ.headerLote) + Environment.NewLine;
                        strLinhaRemessa += this.linhaDetalheSegmentoJ(LoteJ.Transacoes);
                        this.NrTotalLotes += this.NrLote;
                        strLinhaRemessa = strLinhaRemessa + this.linhaTrailerLote(LoteJ.trailerLote) + Environment.NewLine;
                    }
                    if (loteO.Transacoes.Count > 0)
                    {
                        strLinhaRemessa = GetContentRemessa(loteO, strLinhaRemessa);
                    }
                    if (loteN.Transacoes.Count > 0)
                    {
                        strLinhaRemessa = GetContentRemessaLoteN(loteN, strLinhaRemessa);
                    }

                    // The file trailer reads NrLote and NrTotalRegistros after every batch has
                    // been written, so it must stay last.
                    strLinhaRemessa = strLinhaRemessa + this.linhaTrailerArquivo(trailerArquivo) + Environment.NewLine;
                }

                return strLinhaRemessa;
            }
            catch (Exception ex)
            {
                throw new Exception("Ocorreu um erro durante a geração da remessa.", ex);
            }
        }

        /// <summary>
        /// Fills a file-level control in place and returns the same object: bank 341, batch 0,
        /// record type 0 and an empty CNAB. linhaHeaderArquivo sets the same values directly on the
        /// header's own control.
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
        /// Formats the file header from the caller's header object; the field widths sum to 240.
        /// The caller's Controle and InfoArquivo are changed in place and cached in the instance
        /// fields, so the caller sees these values after the call. A null Controle or InfoArquivo
        /// fails before the try block, so that exception escapes without the header message.
        /// </summary>
        public string linhaHeaderArquivo(clsHeaderDoArquivo headerArquivo)
        {
            string retorno = "";

            this.controleArquivo = headerArquivo.Controle;
            this.controleArquivo.NrBanco = NrBanco;
            this.controleArquivo.Lote = 0;
            this.controleArquivo.Registro = 0;
            this.controleArquivo.CNAB = "";
            this.empresaArquivo = headerArquivo.Empresa;
            this.conta = headerArquivo.Conta;
            this.infoArquivo = headerArquivo.InfoArquivo;
            // The layout version is forced to 81 whatever the caller set, and the caller's
            // InfoArquivo keeps 81 after the call.
            this.infoArquivo.LayoutArquivo = 81;

            try
            {
                retorno =
                    retorno + this.util.Preencher(this.controleArquivo.NrBanco, 3, false, false) +
                    this.util.Preencher(this.controleArquivo.Lote, 4, false, false) +
                    this.util.Preencher(this.controleArquivo.Registro, 1, false, false) +
                    this.util.Preencher(this.controleArquivo.CNAB, 6, false, true) +
                    this.util.Preencher(this.infoArquivo.LayoutArquivo, 3, false, false) +
                    this.util.Preencher(this.empresaArquivo.TipoInscricao, 1, false, false) +
                    this.util.Preencher(this.empresaArquivo.NrCpfCnpjEntidadeEmpresa, 14, false, false) +
                    this.util.Preencher(this.empresaArquivo.CNAB, 20, false, true) +
                    this.util.Preencher(this.conta.NrAgencia, 5, false, false) +
                    this.util.Preencher(this.conta.DVAgConta, 1, false, true) +
                    this.util.Preencher(this.conta.NrConta, 12, false, false) +
                    this.util.Preencher(this.conta.DVAgConta, 1, false, true) +
                    this.util.Preencher(this.conta.DVConta, 1, false, true) +
                    this.util.Preencher(this.empresaArquivo.NomeEntidadeEmpresa, 30, false, true) +
                    this.util.Preencher(this.conta.NomeBanco, 30, false, true) +
                    this.util.Preencher(this.empresaArquivo.CNAB, 10, false, true) +
                    this.util.Preencher(this.infoArquivo.TipoDoArquivo, 1, false, false) +
                    this.util.Preencher(this.infoArquivo.DataGeracao, 8, false, false) +
                    this.util.Preencher(this.infoArquivo.HoraGeracao, 6, false, false) +
                    this.util.Preencher(this.infoArquivo.CNAB, 9, false, false) +
                    this.util.Preencher(this.infoArquivo.Densidade, 5, false, false) +
                    this.util.Preencher(this.infoArquivo.CNAB, 69, false, true);

                // Counting the header here is what makes the file trailer's total include it.
                this.NrTotalRegistros++;
                return retorno;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha header do arquivo." + ex.GetType().Name, ex);
            }
        }

        /// <summary>
        /// Returns the given control with bank 341, the current NrLote and record type 1. Because
        /// it reads NrLote, the batch number is correct only after the counter has been advanced
        /// for that batch.
        /// </summary>
        public clsControle setControleLote(clsControle controleLote)
        {
            try
            {
                controleLote.NrBanco = NrBanco;
                controleLote.Lote = this.NrLote;
                controleLote.Registro = 1;
                return controleLote;
            }
            catch (Exception ex)
            {

                throw new Exception("Erro durante o ajuste do Controle do Lote.", ex);
            }
        }

        /// <summary>
        /// Applies fixed batch service values in place: service 20, layout 40, operation C and an
        /// empty CNAB. Unlike linhaLote, it never selects service 22.
        /// </summary>
        public clsServicoLote setServicoLote(clsServicoLote servicoLote)
        {
            try
            {
                servicoLote.TipoServico = 20;
                servicoLote.LayoutLote = 40;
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
        /// Writes a batch header and opens the batch. It records where the batch's records start
        /// and zeroes the running amount, so every detail writer for the batch must run after it,
        /// and the trailer after them. The caller's ServicoLote is kept in servicoLote; the A and J
        /// writers later test its FormaPagamento for 45.
        /// </summary>
        public string linhaLote(clsHeaderDoLote headerLote)
        {
            string inserirlinha = "";
            this.controleLote = headerLote.Controle;
            this.controleLote.NrBanco = NrBanco;
            this.controleLote.Lote = this.NrLote;
            this.controleLote.Registro = 1;
            this.servicoLote = headerLote.ServicoLote;
            // TipoServico is derived before LayoutLote is overwritten with 40, because the choice
            // reads the incoming layout. An incoming LayoutLote of 22 gives service 22; anything
            // else gives 20.
            this.servicoLote.TipoServico = headerLote.ServicoLote.LayoutLote == 22 ? 22 : 20;
            this.servicoLote.LayoutLote = 40;
            this.servicoLote.TipoOperacao = "C";
            this.servicoLote.CNAB = "";
            this.dadosEmpresa = headerLote.Empresa;
            this.contaEmpresa = headerLote.Conta;
            this.enderecoEmpresa = headerLote.Endereco;
            // Captured before this header counts itself. With only the file header written, this
            // is 1, and the header line then raises the total to 2.
            this.NrRegistrosInicioLote = this.NrTotalRegistros;
            this.VlTotalPagamentos = 0;

            try
            {
                // The field widths here sum to 240, the same as every other writer in the class.
                inserirlinha =
                    inserirlinha + this.util.Preencher(this.controleLote.NrBanco, 3, false, false) +
                    this.util.Preencher(this.controleLote.Lote, 4, false, false) +
                    this.util.Preencher(this.controleLote.Registro, 1, false, false) +
                    this.util.Preencher(this.servicoLote.TipoOperacao, 1, false, true) +
                    this.util.Preencher(this.servicoLote.TipoServico, 2, false, false) +
                    this.util.Preencher(this.servicoLote.FormaPagamento, 2, false, false) +
                    this.util.Preencher(this.servicoLote.LayoutLote, 3, false, false) +
                    this.util.Preencher(this.servicoLote.CNAB, 1, false, true) +
                    this.util.Preencher(this.dadosEmpresa.TipoInscricao, 1, false, false) +
                    this.util.Preencher(this.dadosEmpresa.NrCpfCnpjEntidadeEmpresa, 14, false, false) +
                    this.util.Preencher(this.dadosEmpresa.CNAB, 20, false, true) +
                    this.util.Preencher(this.contaEmpresa.NrAgencia, 5, false, false) +
                    this.util.Preencher(this.contaEmpresa.CNAB, 1, false, true) +
                    this.util.Preencher(this.contaEmpresa.NrConta, 12, false, false) +
                    this.util.Preencher(this.contaEmpresa.CNAB, 1, false, true) +
                    this.util.Preencher(this.contaEmpresa.DVConta, 1, false, false) +
                    this.util.Preencher(this.dadosEmpresa.NomeEntidadeEmpresa, 30, false, true) +
                    this.util.Preencher(this.dadosEmpresa.Informacao, 30, false, true) +
                    this.util.Preencher(this.contaEmpresa.HistoricoCC, 10, false, true) +
                    this.util.Preencher(this.enderecoEmpresa.Logradouro, 30, false, true) +
                    this.util.Preencher(this.enderecoEmpresa.Numero, 5, false, false) +
                    this.util.Preencher(this.enderecoEmpresa.Complemento, 15, false, true) +
                    this.util.Preencher(this.enderecoEmpresa.Cidade, 20, false, true) +
                    this.util.Preencher(this.enderecoEmpresa.CEP, 8, false, true) +
                    this.util.Preencher(this.enderecoEmpresa.UF, 2, false, true) +
                    this.util.Preencher(this.dadosEmpresa.CNAB, 8, false, true) +
                    this.util.Preencher(this.dadosEmpresa.Ocorrencia, 10, false, true);

                this.NrTotalRegistros++;
                return inserirlinha;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha header do lote.", ex);
            }
        }

        /// <summary>
        /// Writes one Segment A line per payment and, when the payment has a Complemento, a Segment
        /// B line right after it. The layout depends on servicoLote.FormaPagamento, cached by
        /// linhaLote, and on the payee bank. Each line is counted in NrTotalRegistros, but only the
        /// A line's ValorPagamento enters the batch total. A failure on any payment is rethrown
        /// with its type name, then wrapped again with the Segment A message.
        /// </summary>
        public string linhaDetalheSegmentoA(List<clsListaA> lstSegmento)
        {
            clsControle controle = new clsControle();
            clsServico servico = new clsServico();
            string detalheSegmentoA = "";
            string log = "";
            this.NrRegistro = 0;

            try
            {
                foreach (var pagamento in lstSegmento)
                {
                    try
                    {
                        this.NrRegistro++;
                        log = "";
                        // Unlike the J and O writers, this one writes directly into the payment's
                        // existing Controle and Servico, so both must be non-null on input.
                        pagamento.Transacao.Controle.NrBanco = NrBanco;
                        pagamento.Transacao.Controle.Lote = this.NrLote;
                        pagamento.Transacao.Controle.Registro = 3;
                        pagamento.Transacao.Servico.NrRegistro = this.NrRegistro;
                        pagamento.Transacao.Servico.TipoMovimento = 0;
                        pagamento.Transacao.Servico.CodigoMovimento = 0;
                        pagamento.Transacao.Servico.Segmento = "A";
                        log += util.Preencher(pagamento.Transacao.Controle.NrBanco, 3, false, false);
                        log += util.Preencher(pagamento.Transacao.Controle.Lote, 4, false, false);
                        log += util.Preencher(pagamento.Transacao.Controle.Registro, 1, false, false);
                        log += util.Preencher(pagamento.Transacao.Servico.NrRegistro, 5, false, false);
                        log += util.Preencher(pagamento.Transacao.Servico.Segmento, 1, false, true);
                        log += util.Preencher(pagamento.Transacao.Servico.TipoMovimento, 1, false, false);
                        log += util.Preencher(pagamento.Transacao.Servico.CodigoMovimento, 2, false, false);
                        // For form 45 the 3-character chamber code is a literal 009 and the bank
                        // slot takes ContaFavorecido.Zeros. Otherwise both come from the payee
                        // account.
                        if(this.servicoLote.FormaPagamento == 45)
                        {
                            log += util.Preencher("009", 3, false, false); //se for pix, adicionar 009 na camara centralizadora
                            log += util.Preencher(pagamento.Transacao.ContaFavorecido.Zeros, 3, false, false);
                        }
                        else
                        {
                            log += util.Preencher(pagamento.Transacao.ContaFavorecido.CamaraCentralizadora, 3, false, false);
                            log += util.Preencher(pagamento.Transacao.ContaFavorecido.NrBanco, 3, false, false);
                        }

                        // Payees at banks other than 341 and 409 get a 5-digit agency, one blank,
                        // a 12-digit account and a check digit. Payees at either of those two
                        // banks get the zero-padded layout below. Both branches fill 20
                        // characters, so later offsets do not move.
                        if (pagamento.Transacao.ContaFavorecido.NrBanco != NrBanco && pagamento.Transacao.ContaFavorecido.NrBanco != "409")
                        {
                            log += util.Preencher(pagamento.Transacao.ContaFavorecido.NrAgencia, 5, false, false);
                            log += util.Preencher("", 1, false, true);
                            log += util.Preencher(pagamento.Transacao.ContaFavorecido.NrConta, 12, false, false);
                            
                            // A 2-character DV fills both slots. A 1-character DV is preceded by a
                            // blank, so DV 7 is written as a blank followed by 7.
                            if (pagamento.Transacao.ContaFavorecido.DVConta.Length == 2)
                            {
                                log += util.Preencher(pagamento.Transacao.ContaFavorecido.DVConta, 2, false, false);
                            }
                            else
                            {
                                log += util.Preencher("", 1, false, true);
                                log += util.Preencher(pagamento.Transacao.ContaFavorecido.DVConta, 1, false, false);
                            }
                        }
                        else
                        {
                            // For form 45 with a bank 341 or 409 payee, agency and account become
                            // zeros and fixed 0 digits: 1+4+1+6+6 characters here plus two 0
                            // digits below. That makes the same 20 characters as the account
                            // branch.
                            if (this.servicoLote.FormaPagamento == 45)
                            {
                                log += util.Preencher(pagamento.Transacao.ContaFavorecido.Zeros, 1, false, false); //Digito Agência
                                log += util.Preencher(pagamento.Transacao.ContaFavorecido.Zeros, 4, false, false); //4 zeros
                                log += util.Preencher("0", 1, false, true); //Digito 0
                                log += util.Preencher(pagamento.Transacao.ContaFavorecido.Zeros, 6, false, false); //6 zeros
                                log += util.Preencher(pagamento.Transacao.ContaFavorecido.Zeros, 6, false, false); //6 zeros
                            }
                            else
                            {
                                log += util.Preencher(pagamento.Transacao.ContaFavorecido.Zeros, 1, false, false);
                                log += util.Preencher(pagamento.Transacao.ContaFavorecido.NrAgencia, 4, false, false);
                                log += util.Preencher(pagamento.Transacao.ContaFavorecido.CNAB, 1, false, true);
                                log += util.Preencher(pagamento.Transacao.ContaFavorecido.Zeros, 6, false, false);
                                log += util.Preencher(pagamento.Transacao.ContaFavorecido.NrConta, 6, false, false);
                            }
                            if (this.servicoLote.FormaPagamento == 45)
                            {
                                log += util.Preencher("0", 1, false, true); //Digito 0
                                log += util.Preencher("0", 1, false, false); //0
                            }
                            else
                            {
                                log += util.Preencher(pagamento.Transacao.ContaFavorecido.CNAB, 1, false, true); //brancos
                                log += util.Preencher(pagamento.Transacao.ContaFavorecido.DVConta, 1, false, false);
                            }


                        }


                        if (this.servicoLote.FormaPagamento == 45)//aceita maior que 30
                        {
                            log += util.Preencher(pagamento.Transacao.Favorecido.Nome, 30, true, true);

                        }
                        else
                        {
                            log += util.Preencher(pagamento.Transacao.Favorecido.Nome, 30, false, true);
                        }
                        log += util.Preencher(pagamento.Transacao.Credito.SeuNumero, 20, true, false);
                        log += util.Preencher(pagamento.Transacao.Credito.DataPagamento, 8, false, false);
                        log += util.Preencher(pagamento.Transacao.Credito.TipoMoeda, 3, false, false);

                        // The ISPB code and the next 7 characters fill the gap between TipoMoeda
                        // and ValorPagamento. For form 45 those 7 are a literal 04 plus five
                        // zeros; otherwise they are seven zeros. Either way ValorPagamento stays
                        // at index 119, where carregarRetornoA reads it.
                        log += util.Preencher(pagamento.Transacao.ContaFavorecido.CodigoISPB, 8, false, false);
                        if (this.servicoLote.FormaPagamento == 45)
                        {
                            log += "04";
                            log += util.Preencher(pagamento.Transacao.ContaFavorecido.Zeros, 5, false, false);
                        }
                        else
                        {
                            log += util.Preencher(pagamento.Transacao.ContaFavorecido.Zeros, 7, false, false);
                        }
                        log += util.Preencher(pagamento.Transacao.Credito.ValorPagamento, 15, false, false);
                        log += util.Preencher(pagamento.Transacao.Credito.NossoNumero, 15, false, true);
                        log += util.Preencher(pagamento.Transacao.Credito.CNAB, 5, false, true); //brancos
                        
                        // DataPagamento and ValorPagamento are written a second time, at indexes
                        // 154 and 162. carregarRetornoA reads these positions as the real payment
                        // date and value.
                        log += util.Preencher(pagamento.Transacao.Credito.DataPagamento, 8, false, false);
                        log += util.Preencher(pagamento.Transacao.Credito.ValorPagamento, 15, false, false);
                        log += util.Preencher(pagamento.Transacao.CodigoFinalidadeComplementar, 18, false, true);
                        log += util.Preencher(pagamento.Transacao.CNAB, 2, false, true); //brancos
                        log += util.Preencher(pagamento.Transacao.NrDocumentoRetorno, 6, false, false);
                        if (util.IsCnpj(pagamento.Transacao.Favorecido.NrCpfCnpj))
                        {
                            log += util.Preencher(pagamento.Transacao.Favorecido.NrCpfCnpj, 14, false, false);
                        }
                        else
                        {
                            log += util.Preencher(pagamento.Transacao.Favorecido.NrCpfCnpj, 14, false, false);
                        }
                        // For form 45 the DOC purpose slot is two literal blanks, whatever
                        // CodigoFinalidadeDOC holds.
                        if(this.servicoLote.FormaPagamento == 45)
                        {
                            log += "  ";
                        }
                        else
                        {
                            log += util.Preencher(pagamento.Transacao.CodigoFinalidadeDOC, 2, false, true);
                        }
                        log += util.Preencher(pagamento.Transacao.CodigoFinalidadeTED, 5, false, true);
                        log += util.Preencher(pagamento.Transacao.CNAB, 5, false, true); //brancos
                        log += util.Preencher(pagamento.Transacao.Aviso, 1, false, true);
                        log += util.Preencher(pagamento.Transacao.Ocorrencia, 10, false, true);
                        // Only the A line's ValorPagamento feeds the batch total; the B line
                        // written below adds nothing to it.
                        this.VlTotalPagamentos += pagamento.Transacao.Credito.ValorPagamento;

                        detalheSegmentoA = detalheSegmentoA + log + Environment.NewLine;

                        // The B line reuses the shared controle and servico locals and takes the
                        // same NrRegistro as its A line. A payment with a complement therefore
                        // produces two lines with one sequence number.
                        if (pagamento.Complemento != null)
                        {
                            log = "";
                            controle.NrBanco = NrBanco;
                            controle.Lote = this.NrLote;
                            controle.Registro = 3;
                            servico.NrRegistro = this.NrRegistro;
                            servico.TipoMovimento = 0;
                            servico.CodigoMovimento = 0;
                            servico.Segmento = "B";
                            pagamento.Complemento.Controle = controle; //define o controle de segmento no objeto
                            pagamento.Complemento.Servico = servico; //define o controle de segmento no objeto
                            log += util.Preencher(pagamento.Complemento.Controle.NrBanco, 3, false, false);
                            log += util.Preencher(pagamento.Complemento.Controle.Lote, 4, false, false);
                            log += util.Preencher(pagamento.Complemento.Controle.Registro, 1, false, false);
                            log += util.Preencher(pagamento.Complemento.Servico.NrRegistro, 5, false, false);
                            log += util.Preencher(pagamento.Complemento.Servico.Segmento, 1, false, false);
                            if (this.servicoLote.FormaPagamento == 45)
                            {
                                // For form 45 the B line carries the key type and key instead of
                                // an address: 2+1+1+14+30+65+100 characters. That is the same 213
                                // as the address branch, so the closing fields still start at
                                // index 227.
                                log += util.Preencher(pagamento.Complemento.TipoChavePix, 2, false, false);
                                log += util.Preencher(pagamento.Complemento.CNAB, 1, false, true);
                                log += util.Preencher(pagamento.Complemento.DadosFavorecido.TipoInscricao, 1, false, false);

                                //não aceita formatado e com tipo de inscrição
                                log += util.Preencher(pagamento.Transacao.Favorecido.NrCpfCnpj, 14, false, false);
                                log += util.Preencher(pagamento.Complemento.CNAB, 30, true, true);
                                log += util.Preencher(pagamento.Complemento.CNAB, 65, true, true);
                                // Key type 1 gets +55 prefixed, so a key 11900000000 is written as
                                // +5511900000000 and then fitted to 100 characters.
                                if(pagamento.Complemento.TipoChavePix == "1") //se for celular, adicionar o codigo internacional (+55)
                                {
                                    log += util.Preencher("+55"+pagamento.Complemento.ChavePix, 100, true, true);
                                }
                                else
                                {
                                    log += util.Preencher( pagamento.Complemento.ChavePix, 100, true, true);
                                }
                               
                            }
                            else
                            {
                                log += util.Preencher(pagamento.Complemento.CNAB, 3, false, true);
                                log += util.Preencher(pagamento.Complemento.DadosFavorecido.TipoInscricao, 1, false, false);
                                log += util.Preencher(pagamento.Transacao.Favorecido.NrCpfCnpj, 14, false, false);
                                log += util.Preencher(pagamento.Complemento.EnderecoFavorecido.Logradouro, 30, true, true);
                                log += util.Preencher(pagamento.Complemento.EnderecoFavorecido.Numero, 5, false, false);
                                log += util.Preencher(pagamento.Complemento.EnderecoFavorecido.Complemento, 15, true, true);
                                log += util.Preencher(pagamento.Complemento.EnderecoFavorecido.Bairro, 15, true, true);
                                log += util.Preencher(pagamento.Complemento.EnderecoFavorecido.Cidade, 20, true, true);
                                log += util.Preencher(pagamento.Complemento.EnderecoFavorecido.CEP, 8, true, false);
                                log += util.Preencher(pagamento.Complemento.EnderecoFavorecido.UF, 2, true, true);
                                log += util.Preencher(pagamento.Complemento.EnderecoFavorecido.Email, 100, true, true);
                            }
                            log += util.Preencher(pagamento.Complemento.CNAB, 3, false, true); //brancos
                            log += util.Preencher(pagamento.Complemento.Ocorrencia, 10, false, true);
                            detalheSegmentoA = detalheSegmentoA + log + Environment.NewLine;

                            // The B line is counted here and the A line below, so a payment with a
                            // complement adds 2 to NrTotalRegistros.
                            this.NrTotalRegistros++;
                        }

                        this.NrTotalRegistros++;
                    }
                    catch (Exception ex)
                    {

                        throw new Exception("Erro: " + ex.Message + " - " + ex.GetType().ToString(), ex);
                    }

                }

                return detalheSegmentoA;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha do Segmento A.", ex);
            }
        }

        /// <summary>
        /// Formats a list of Segment B records, numbered from 1 within this call, and counts each
        /// one in NrTotalRegistros. Each record's own Controle and Servico are written into, so
        /// both must be non-null. No amount is added to the batch total.
        /// </summary>
        public string linhaDetalheSegmentoB(List<clsSegmentoB> lstSegmento)
        {
            clsControle controle = new clsControle();
            clsServico servico = new clsServico();
            string detalheSegmentoB = "";
            string log = "";
            this.NrRegistro = 0;

            try
            {
                foreach (clsSegmentoB pagamento in lstSegmento)
                {
                    log = "";
                    this.NrRegistro++;
                    pagamento.Controle.NrBanco = NrBanco;
                    pagamento.Controle.Lote = this.NrLote;
                    pagamento.Controle.Registro = 3;
                    pagamento.Servico.NrRegistro = this.NrRegistro;
                    pagamento.Servico.TipoMovimento = 0;
                    pagamento.Servico.CodigoMovimento = 0;
                    pagamento.Servico.Segmento = "B";
                    log += util.Preencher(pagamento.Controle.NrBanco, 3, false, false);
                    log += util.Preencher(pagamento.Controle.Lote, 4, false, false);
                    log += util.Preencher(pagamento.Controle.Registro, 1, false, false);
                    log += util.Preencher(pagamento.Servico.NrRegistro, 5, false, false);
                    log += util.Preencher(pagamento.Servico.Segmento, 1, false, false);
                    log += util.Preencher(pagamento.CNAB, 3, false, true);
                    log += util.Preencher(pagamento.DadosFavorecido.TipoInscricao, 1, false, false);
                    log += util.Preencher(pagamento.DadosFavorecido.NrCpfCnpj, 14, false, false);
                    log += util.Preencher(pagamento.EnderecoFavorecido.Logradouro, 30, false, true);
                    log += util.Preencher(pagamento.EnderecoFavorecido.Numero, 5, false, true);
                    log += util.Preencher(pagamento.EnderecoFavorecido.Complemento, 15, false, true);
                    log += util.Preencher(pagamento.EnderecoFavorecido.Bairro, 15, false, true);
                    log += util.Preencher(pagamento.EnderecoFavorecido.Cidade, 20, false, true);
                    log += util.Preencher(pagamento.EnderecoFavorecido.CEP, 8, false, false);
                    log += util.Preencher(pagamento.EnderecoFavorecido.UF, 2, false, true);
                    log += util.Preencher(pagamento.EnderecoFavorecido.Email, 100, false, true);
                    log += util.Preencher(pagamento.CNAB, 3, false, true);
                    log += util.Preencher(pagamento.Ocorrencia, 10, false, true);
                    detalheSegmentoB = detalheSegmentoB + log + Environment.NewLine;
                    this.NrTotalRegistros++;
                }
                return detalheSegmentoB;
            }
            catch (Exception ex)
            {

                throw new Exception("Erro durante a inserção da linha do Segmento B. " + ex.Message);
            }
        }

        /// <summary>
        /// Writes a Segment J line per payment and, except for form 45, a J-52 line after it with
        /// the same sequence number. The J line's ValorPagamento goes into the batch total, and
        /// each J and J-52 line is counted once. The bar-code fields take 3+1+1+4+10+25 = 44
        /// characters, indexes 17 to 60, which carregarRetornoJ reads back at the same offsets.
        /// </summary>
        public string linhaDetalheSegmentoJ(List<clsListaJ> lstSegmento)
        {
            clsControle controle = new clsControle();
            clsServico servico = new clsServico();
            string detalheSegmentoJ = "";
            string log = "";
            this.NrRegistro = 0;

            try
            {
                foreach (var pagamento in lstSegmento)
                {
                    log = "";
                    this.NrRegistro++;
                    controle.NrBanco = NrBanco;
                    controle.Lote = this.NrLote;
                    controle.Registro = 3;
                    servico.NrRegistro = this.NrRegistro;
                    servico.TipoMovimento = 0;
                    servico.CodigoMovimento = 0;
                    servico.Segmento = "J";
                    // The shared locals are set at the top of each iteration and then attached, so
                    // the fields read back below hold this record's values.
                    pagamento.Transacao.Controle = controle; //define o controle de segmento no objeto
                    pagamento.Transacao.Servico = servico; //define o controle de segmento no objeto
                    log += util.Preencher(pagamento.Transacao.Controle.NrBanco, 3, false, false);
                    log += util.Preencher(pagamento.Transacao.Controle.Lote, 4, false, false);
                    log += util.Preencher(pagamento.Transacao.Controle.Registro, 1, false, false);
                    log += util.Preencher(pagamento.Transacao.Servico.NrRegistro, 5, false, false);
                    log += util.Preencher(pagamento.Transacao.Servico.Segmento, 1, false, true);
                    log += util.Preencher(pagamento.Transacao.Servico.TipoMovimento, 1, false, false);
                    log += util.Preencher(pagamento.Transacao.Servico.CodigoMovimento, 2, false, false);
                    log += util.Preencher(pagamento.Transacao.NrBancoCodigoBarra, 3, false, false);
                    log += util.Preencher(pagamento.Transacao.CodigoMoeda, 1, false, false);
                    log += util.Preencher(pagamento.Transacao.DvCodigoBarras, 1, false, false);
                    log += util.Preencher(pagamento.Transacao.FatorDeVencimento, 4, false, false);
                    log += util.Preencher(pagamento.Transacao.ValorCodigoBarra, 10, false, false);

                    log += util.Preencher(pagamento.Transacao.CampoLivreCodigoBarra, 25, false, false);
                    // Only the third argument to Preencher changes for form 45. The name still
                    // occupies 30 characters starting at index 61.
                    if (this.servicoLote.FormaPagamento == 45)
                    {
                        log += util.Preencher(pagamento.Transacao.NomeCedente, 30, true, true);
                    }
                    else
                    {
                        log += util.Preencher(pagamento.Transacao.NomeCedente, 30, false, true);
                    }
                    log += util.Preencher(pagamento.Transacao.DataVencimento, 8, false, true);
                    log += util.Preencher(pagamento.Transacao.ValorTitulo, 15, false, false);
                    log += util.Preencher(pagamento.Transacao.Desconto, 15, false, false);
                    log += util.Preencher(pagamento.Transacao.Acrescimos, 15, false, false);
                    log += util.Preencher(pagamento.Transacao.DataPagamento, 8, false, true);
                    log += util.Preencher(pagamento.Transacao.ValorPagamento, 15, false, false);
                    log += util.Preencher(pagamento.Transacao.Zeros, 15, false, false);
                    log += util.Preencher(pagamento.Transacao.SeuNumero, 20, false, true);
                    log += util.Preencher(pagamento.Transacao.CNAB, 13, false, true); //brancos
                    log += util.Preencher(pagamento.Transacao.NossoNumero, 15, false, true);
                    log += util.Preencher(pagamento.Transacao.Ocorrencia, 10, false, true);
                    // The newline is added here, before any J-52 text is appended, so a J line and
                    // its J-52 come out as two separate lines.
                    log += Environment.NewLine;
                    this.VlTotalPagamentos += pagamento.Transacao.ValorPagamento;
                    this.NrTotalRegistros++;

                    if (this.servicoLote.FormaPagamento != 45)//se pagamento não for pix, gerar o linhaDetalheSegmentoJ52, se for, não gerar
                    {
                        detalheSegmentoJ = detalheSegmentoJ + log + this.linhaDetalheSegmentoJ52(pagamento, this.NrRegistro);
                    }
                    else
                    {
                        detalheSegmentoJ += log;
                    }

                }

                return detalheSegmentoJ;
            }
            catch (Exception ex)
            {

                throw new Exception("Erro durante a inserção da linha do Segmento J." + ex.Message);
            }
        }

        /// <summary>
        /// Builds the J-52 line for one payment, using the sequence number of its J line.
        /// Complemento and its Sacado and Cedente must be non-null, and outside form 45 so must
        /// Sacador. Both branches fill 221 characters after the 19-character prefix. Form 45 closes
        /// with 109 filler characters; the other branch spends 1+15+40 = 56 of them on the Sacador
        /// block and closes with 53.
        /// </summary>
        private string linhaDetalheSegmentoJ52(clsListaJ Pagamento, int NumeroRegistro)
        {
            string detalheSegmentoJ52 = "";

            try
            {
                clsControle controle = new clsControle();
                clsServico servico = new clsServico();
                controle.NrBanco = NrBanco;
                controle.Lote = this.NrLote;
                controle.Registro = 3;
                servico.NrRegistro = NumeroRegistro;
                servico.TipoMovimento = 0;
                servico.CodigoMovimento = 0;
                servico.Segmento = "J";
                Pagamento.Complemento.Controle = controle; //define o controle de segmento no objeto
                Pagamento.Complemento.Servico = servico; //define o controle de segmento no objeto
                detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Controle.NrBanco, 3, false, false);
                detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Controle.Lote, 4, false, false);
                detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Controle.Registro, 1, false, false);
                detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Servico.NrRegistro, 5, false, false);
                detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Servico.Segmento, 1, false, true);
                detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Servico.TipoMovimento, 1, false, false);
                detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Servico.CodigoMovimento, 2, false, false);
                detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.CodigoRegistroOpcional, 2, false, false);
                // Both branches write sacado and cedente the same way. The form 45 branch omits
                // the cedente CPF special case and the Sacador block.
                if(this.servicoLote.FormaPagamento == 45)
                {
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Sacado.DadosPessoais.TipoInscricao, 1, false, false);
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Sacado.DadosPessoais.NrCpfCnpjEntidadeEmpresa, 15, false, false);
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Sacado.DadosPessoais.NomeEntidadeEmpresa, 40, false, true);
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Cedente.DadosPessoais.TipoInscricao, 1, false, false);
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Cedente.DadosPessoais.NrCpfCnpj, 15, false, false);
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Cedente.DadosPessoais.Nome, 40, false, true);
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.CNAB, 109, false, true);
                }
                else
                {
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Sacado.DadosPessoais.TipoInscricao, 1, false, false);
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Sacado.DadosPessoais.NrCpfCnpjEntidadeEmpresa, 15, false, false);
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Sacado.DadosPessoais.NomeEntidadeEmpresa, 40, false, true);
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Cedente.DadosPessoais.TipoInscricao, 1, false, false);
                    if (Pagamento.Complemento.Cedente.DadosPessoais.TipoInscricao == 1) //se for CPF, o preencher do util não está deixando a ultima casa em branco, para resolver adicionei este if
                    {
                        detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Cedente.DadosPessoais.NrCpfCnpj, 15, true, true);
                    }
                    else
                    {
                        detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Cedente.DadosPessoais.NrCpfCnpj, 15, false, false);
                    }
                    
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Cedente.DadosPessoais.Nome, 40, false, true);
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Sacador.DadosPessoais.TipoInscricao, 1, false, false);
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Sacador.DadosPessoais.NrCpfCnpj, 15, false, false);
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.Sacador.DadosPessoais.Nome, 40, false, true);
                    detalheSegmentoJ52 += util.Preencher(Pagamento.Complemento.CNAB, 53, false, true);
                }
                    // Each J-52 line is counted once, which is how the batch trailer includes the
                    // extra lines.
                    detalheSegmentoJ52 += Environment.NewLine;
                this.NrTotalRegistros++;
                return detalheSegmentoJ52;
            }
            catch (Exception ex)
            {

                throw new Exception("Erro durante a inserção da linha do Segmento J-52. " + ex.Message);
            }
        }

        /// <summary>
        /// Fills a batch trailer object in place. QtdRegistros takes NrTotalRegistros as it stands,
        /// which is the running count for the whole file so far, not the per-batch count that
        /// linhaTrailerLote writes.
        /// </summary>
        public clsTrailerDoLote setTrailerLote(clsTrailerDoLote trailer)
        {
            trailer.Controle.NrBanco = NrBanco;
            trailer.Controle.Lote = this.NrLote;
            trailer.Controle.Registro = 5;
            trailer.Controle.CNAB = "";
            trailer.TotalDoLote.QtdRegistros = this.NrTotalRegistros;
            trailer.TotalDoLote.ValorTotal = this.VlTotalPagamentos;
            return trailer;
        }

        /// <summary>
        /// Writes the trailer of an N batch from the instance counters. ValorTotal is written twice
        /// in 14-character fields with two 14-digit zero fields between them, then 151 filler
        /// characters, for 240 in all.
        /// </summary>
        public string linhaTrailerLoteN(clsTrailerDoLote trailer)
        {
            string Detalhe = "";
            clsControle controle = new clsControle();
            clsTotalLote totaLote = new clsTotalLote();
            controle.NrBanco = NrBanco;
            controle.Lote = this.NrLote;
            controle.Registro = 5;
            // Example: the file header leaves the count at 1. The N header sets
            // NrRegistrosInicioLote to 1 and raises the count to 2, and three N lines raise it to
            // 5. The trailer then writes 5 - 1 + 1 = 5: the header, three details and itself.
            totaLote.QtdRegistros = this.NrTotalRegistros - this.NrRegistrosInicioLote + 1;
            totaLote.ValorTotal = this.VlTotalPagamentos;

            try
            {
                Detalhe =
                    Detalhe +
                    this.util.Preencher(controle.NrBanco, 3, false, false) +
                    this.util.Preencher(controle.Lote, 4, false, false) +
                    this.util.Preencher(controle.Registro, 1, false, false) +
                    this.util.Preencher("", 9, false, true) +
                    this.util.Preencher(totaLote.QtdRegistros, 6, false, false) +
                    this.util.Preencher(totaLote.ValorTotal, 14, false, false) +
                    this.util.Preencher(0, 14, false, false) +
                    this.util.Preencher(0, 14, false, false) +
                    this.util.Preencher(totaLote.ValorTotal, 14, false, false) +
                    this.util.Preencher(" ", 151, true, true) +
                    this.util.Preencher(" ", 10, false, true);

                // Incrementing after the count is computed puts the trailer in the file total
                // without counting it twice in its own batch.
                this.NrTotalRegistros++;
                return Detalhe;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha header do arquivo.", ex);
            }
        }

        /// <summary>
        /// Trailer for A, J and O batches. The batch amount goes into one 18-character field,
        /// followed by 18 zeros, 171 filler characters and a 10-character tail. All values come
        /// from the instance counters, so it must be called right after the batch's last detail
        /// line.
        /// </summary>
        public string linhaTrailerLote(clsTrailerDoLote trailer)
        {
            string Detalhe = "";
            clsControle controle = new clsControle();
            clsTotalLote totaLote = new clsTotalLote();
            controle.NrBanco = NrBanco;
            controle.Lote = this.NrLote;
            controle.Registro = 5;
            // The quantity written counts this batch's header, details and trailer.
            totaLote.QtdRegistros = this.NrTotalRegistros - this.NrRegistrosInicioLote + 1;
            totaLote.ValorTotal = this.VlTotalPagamentos;

            try
            {
                Detalhe =
                    Detalhe +
                    this.util.Preencher(controle.NrBanco, 3, false, false) +
                    this.util.Preencher(controle.Lote, 4, false, false) +
                    this.util.Preencher(controle.Registro, 1, false, false) +
                    this.util.Preencher("", 9, false, true) +
                    this.util.Preencher(totaLote.QtdRegistros, 6, false, false) +
                    this.util.Preencher(totaLote.ValorTotal, 18, false, false) +
                    this.util.Preencher(0, 18, false, false) +
                    this.util.Preencher("", 171, false, true) +
                    this.util.Preencher("", 10, false, true);

                this.NrTotalRegistros++;
                return Detalhe;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante a inserção da linha header do arquivo.", ex);
            }
        }

        /// <summary>
        /// Fills a file trailer object in place with batch 9999 and record type 9. QtdLotes is set
        /// to 1, and QtdRegistros to the running count without the trailer line itself.
        /// </summary>
        public clsTrailerDoArquivo setTrailerArquivo(clsTrailerDoArquivo trailer)
        {
            trailer.Controle.NrBanco = NrBanco;
            trailer.Controle.Lote = 9999;
            trailer.Controle.Registro = 9;
            trailer.TotalArquivo.QtdLotes = 1;
            trailer.TotalArquivo.QtdRegistros = this.NrTotalRegistros;
            trailer.TotalArquivo.QtdContasConciliacao = 0;
            trailer.CNAB = "";
            return trailer;
        }

        /// <summary>
        /// Writes the file trailer and replaces the argument's Controle and TotalArquivo with new
        /// objects holding the written values, so the caller can read the totals afterwards. It
        /// does not change NrTotalRegistros, so a second call yields the same line.
        /// </summary>
        public string linhaTrailerArquivo(clsTrailerDoArquivo trailer)
        {
            string linhaTrailer = "";
            clsTrailerDoArquivo objTrailer = new clsTrailerDoArquivo();
            clsControle controle = new clsControle();
            clsTotalArquivo totalArquivo = new clsTotalArquivo();
            controle.NrBanco = NrBanco;
            controle.Lote = 9999;
            controle.Registro = 9;
            totalArquivo.QtdLotes = this.NrLote;
            // The file trailer does not increment NrTotalRegistros itself, so it adds 1 to count
            // its own line. The lot count is the number of batches written in the file.
            totalArquivo.QtdRegistros = this.NrTotalRegistros + 1;
            totalArquivo.QtdContasConciliacao = 0;
            trailer.Controle = controle;
            trailer.TotalArquivo = totalArquivo;
            trailer.CNAB = "";

            try
            {
                linhaTrailer =
                    linhaTrailer + this.util.Preencher(controle.NrBanco, 3, false, false) +
                    this.util.Preencher(controle.Lote, 4, false, false) +
                    this.util.Preencher(controle.Registro, 1, false, false) +
                    this.util.Preencher("", 9, false, true) +
                    this.util.Preencher(totalArquivo.QtdLotes, 6, false, false) +
                    this.util.Preencher(totalArquivo.QtdRegistros, 6, false, false) +
                    this.util.Preencher("", 211, false, true);
                return linhaTrailer;
            }
            catch (Exception ex)
            {

                throw new Exception("Erro durante a inserção da linha header do arquivo. " + ex.Message);
            }


        }
        /// <summary>
        /// Parses a whole return file held in one string. Lines are split on CR LF with empty
        /// entries dropped, and each line's character at index 13 selects its group; lines with any
        /// other character there are discarded. A line shorter than 14 characters throws and stops
        /// the parse. Each non-empty group then replaces its typed list, so a segment absent from
        /// this file leaves the earlier typed list unchanged.
        /// </summary>
        public void lerRetorno(string arquivo)
        {
            this.lstSegmentoA = new List<string>();
            this.lstSegmentoJ = new List<string>();
            this.lstSegmentoO = new List<string>();
            this.lstSegmentoN = new List<string>();
            string segmento = "";

            // Because the split is only on CR LF, a file using bare LF arrives as one long line
            // and is grouped by its character at index 13 alone.
            foreach (string linha in new List<string>(arquivo.Split(new string[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries)))
            {
                try
                {
                    segmento = linha.Substring(13, 1);
                    switch (segmento)
                    {
                        case "A":
                            this.lstSegmentoA.Add(linha);
                            break;
                        case "J":
                            this.lstSegmentoJ.Add(linha);
                            break;
                        case "O":
                            this.lstSegmentoO.Add(linha);
                            break;
                        case "N":
                            this.lstSegmentoN.Add(linha);
                            break;
                    }

                }
                catch (Exception ex)
                {
                    throw new Exception("Erro ao carregar o retorno do arquivo bancário. " + ex.Message);
                }
            }

            // Parsing starts only after every line is grouped, in the order A, J, O, N. If one
            // group fails, later groups are not parsed, but lists assigned earlier in this block
            // stay assigned.
            try
            {
                if (this.lstSegmentoA.Count > 0)
                {
                    this.listaSegmentoA = null;
                    this.listaSegmentoA = this.carregarRetornoA(this.lstSegmentoA);
                }

                if (this.lstSegmentoJ.Count > 0)
                {
                    this.listaSegmentoJ = null;
                    this.listaSegmentoJ = this.carregarRetornoJ(this.lstSegmentoJ);
                }


                if (this.lstSegmentoO.Count > 0)
                {
                    this.listaSegmentoO = null;
                    this.listaSegmentoO = this.carregarRetornoO(this.lstSegmentoO);
                }

                if (this.lstSegmentoN.Count > 0)
                {
                    this.listaSegmentoN = null;
                    this.listaSegmentoN = this.carregarRetornoN(this.lstSegmentoN);
                }

            }
            catch (Exception ex)
            {
                throw new Exception("Erro: ", ex);
            }
        }

        /// <summary>
        /// Rebuilds one clsSegmentoA per returned line by reading the offsets linhaDetalheSegmentoA
        /// writes for a bank 341 or 409 payee. Numeric slices go through Convert.ToInt32, so blanks
        /// or letters there throw FormatException, which is wrapped with the Segment A message.
        /// Lines shorter than 240 characters throw on the last slice.
        /// </summary>
        public List<clsSegmentoA> carregarRetornoA(List<string> retorno)
        {

            List<clsSegmentoA> listRetornoSegA = new List<clsSegmentoA>();

            try
            {
                foreach (string linha in retorno)
                {

                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    clsEntidade favorecido = new clsEntidade();
                    clsConta conta = new clsConta();
                    clsCredito credito = new clsCredito();
                    // The first 17 characters share one layout in every segment: bank (3), batch
                    // (4), record type (1), sequence (5), segment letter (1), movement type (1)
                    // and movement code (2).
                    controle.NrBanco = linha.Substring(0, 3);
                    controle.Lote = Convert.ToInt32(linha.Substring(3, 4));
                    controle.Registro = Convert.ToInt32(linha.Substring(7, 1));
                    servico.NrRegistro = Convert.ToInt32(linha.Substring(8, 5));
                    servico.Segmento = linha.Substring(13, 1);
                    servico.TipoMovimento = Convert.ToInt32(linha.Substring(14, 1));
                    servico.CodigoMovimento = Convert.ToInt32(linha.Substring(15, 2));
                    conta.CamaraCentralizadora = Convert.ToInt32(linha.Substring(17, 3));
                    conta.NrBanco = linha.Substring(20, 3);
                    // Agency is read as 4 characters at index 24 and account as 6 at index 35.
                    // This is the zero-padded layout, where index 23 holds a zero and indexes 29
                    // to 34 hold zeros.
                    conta.NrAgencia = linha.Substring(24, 4);
                    conta.NrConta = Convert.ToInt32(linha.Substring(35, 6));
                    conta.DVConta = linha.Substring(42, 1);
                    conta.DVAgConta = linha.Substring(42, 1);
                    favorecido.Nome = linha.Substring(43, 30);
                    // Only SeuNumero is trimmed here; Nome, NossoNumero and the other text slices
                    // keep their padding.
                    credito.SeuNumero = linha.Substring(73, 20).TrimStart().TrimEnd();
                    credito.DataPagamento = util.convertToDate(linha.Substring(93, 8), true);
                    credito.TipoMoeda = linha.Substring(101, 3);
                    credito.ValorPagamento = util.convertToDouble(linha.Substring(119, 15));
                    credito.NossoNumero = linha.Substring(134, 15);
                    credito.DataRealPagamento = util.convertToDate(linha.Substring(154, 8), true);
                    credito.ValorRealPagamento = util.convertToDouble(linha.Substring(162, 15));
                    conta.HistoricoCC = linha.Substring(177, 18);
                    string NrDocumento = linha.Substring(197, 6);
                    favorecido.NrCpfCnpj = util.convertToCpfCnpj(linha.Substring(203, 14));
                    string CodigoFinalidadeDOC = linha.Substring(217, 2);
                    string CodigoFinalidadeTED = linha.Substring(219, 5);
                    string Aviso = linha.Substring(229, 1);
                    // The occurrence field is trimmed and mapped through setOcorrencia. A field
                    // holding several codes, such as 00BD, matches no case and maps to the
                    // not-registered text.
                    string ocorrencia = this.setOcorrencia(linha.Substring(230, 10).TrimStart().Trim().TrimEnd());
                    listRetornoSegA.Add(new clsSegmentoA()
                    {
                        Controle = controle,
                        Servico = servico,
                        Favorecido = favorecido,
                        ContaFavorecido = conta,
                        Credito = credito,
                        NrDocumentoRetorno = NrDocumento,
                        CodigoFinalidadeDOC = CodigoFinalidadeDOC,
                        CodigoFinalidadeTED = CodigoFinalidadeTED,
                        Aviso = Aviso,
                        Ocorrencia = ocorrencia
                    });
                }
                return listRetornoSegA;
            }
            catch (Exception ex)
            {

                throw new Exception("Erro durante o processamento da linha de retorno do Segmento A.", ex);
            }


        }

        /// <summary>
        /// Parses Segment J lines at the offsets linhaDetalheSegmentoJ writes. Dates are stored as
        /// the ToString of the converted value, and the 30-character name at index 61 is kept
        /// untrimmed. Discount, additions and paid amount come from indexes 114, 129 and 152.
        /// </summary>
        public List<clsSegmentoJ> carregarRetornoJ(List<string> retorno)
        {

            List<clsSegmentoJ> listRetornoSegA = new List<clsSegmentoJ>();

            try
            {
                foreach (string linha in retorno)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    clsEntidade favorecido = new clsEntidade();

                    clsSegmentoJ retornoSeg = new clsSegmentoJ();
                    controle.NrBanco = linha.Substring(0, 3);
                    controle.Lote = Convert.ToInt32(linha.Substring(3, 4));
                    controle.Registro = Convert.ToInt32(linha.Substring(7, 1));
                    servico.NrRegistro = Convert.ToInt32(linha.Substring(8, 5));
                    servico.Segmento = linha.Substring(13, 1);
                    servico.TipoMovimento = Convert.ToInt32(linha.Substring(14, 1));
                    servico.CodigoMovimento = Convert.ToInt32(linha.Substring(15, 2));
                    retornoSeg.NrBancoCodigoBarra = linha.Substring(17, 3);
                    retornoSeg.CodigoMoeda = Convert.ToInt32(linha.Substring(20, 1));
                    retornoSeg.DvCodigoBarras = linha.Substring(21, 1);
                    retornoSeg.FatorDeVencimento = linha.Substring(22, 4);
                    retornoSeg.ValorCodigoBarra = linha.Substring(26, 10);
                    retornoSeg.NomeFavorecido = linha.Substring(61, 30);
                    retornoSeg.DataDeVencimento = util.convertToDate(linha.Substring(91, 8), true).ToString();
                    retornoSeg.ValorTitulo = util.convertToDouble(linha.Substring(99, 15));
                    retornoSeg.Desconto = util.convertToDouble(linha.Substring(114, 15));
                    retornoSeg.Acrescimos = util.convertToDouble(linha.Substring(129, 15));
                    retornoSeg.DataPagamento = util.convertToDate(linha.Substring(144, 8), true).ToString();
                    retornoSeg.ValorPagamento = util.convertToDouble(linha.Substring(152, 15));
                    retornoSeg.SeuNumero = linha.Substring(182, 20);
                    retornoSeg.NossoNumero = linha.Substring(215, 15);
                    retornoSeg.Ocorrencia = this.setOcorrencia(linha.Substring(230, 10).TrimStart().Trim().TrimEnd());
                    retornoSeg.Controle = controle;
                    retornoSeg.Servico = servico;


                    listRetornoSegA.Add(retornoSeg);
                }
                return listRetornoSegA;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento J.", ex);
            }


        }

        /// <summary>
        /// Parses Segment O lines at the offsets GetSegmentoO writes. CodigoBarras,
        /// NumeroNotaFiscal, SeuNumero and NossoNumero are kept as raw strings with their padding.
        /// </summary>
        public List<SegmentoO> carregarRetornoO(List<string> retorno)
        {

            List<SegmentoO> listRetornoSegO = new List<SegmentoO>();

            try
            {
                foreach (string linha in retorno)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    SegmentoO retornoSeg = new SegmentoO();
                    controle.NrBanco = linha.Substring(0, 3);
                    controle.Lote = Convert.ToInt32(linha.Substring(3, 4));
                    controle.Registro = Convert.ToInt32(linha.Substring(7, 1));
                    servico.NrRegistro = Convert.ToInt32(linha.Substring(8, 5));
                    servico.Segmento = linha.Substring(13, 1);
                    servico.TipoMovimento = Convert.ToInt32(linha.Substring(14, 1));
                    servico.CodigoMovimento = Convert.ToInt32(linha.Substring(15, 2));
                    retornoSeg.CodigoBarras = linha.Substring(17, 48);
                    retornoSeg.NomeConcessionaria = linha.Substring(65, 30);
                    retornoSeg.DataVencimento = util.convertToDate(linha.Substring(95, 8), true).ToString();
                    retornoSeg.ValorTitulo = util.convertToDouble(linha.Substring(121, 15));
                    retornoSeg.DataPagamento = util.convertToDate(linha.Substring(136, 8), true).ToString();
                    retornoSeg.ValorPago = util.convertToDouble(linha.Substring(144, 15));
                    retornoSeg.NumeroNotaFiscal = linha.Substring(162, 9);
                    retornoSeg.SeuNumero = linha.Substring(174, 20);
                    retornoSeg.NossoNumero = linha.Substring(215, 15);
                    retornoSeg.Ocorrencia = this.setOcorrencia(linha.Substring(230, 10).TrimStart().Trim().TrimEnd());

                    retornoSeg.Controle = controle;
                    retornoSeg.Servico = servico;


                    listRetornoSegO.Add(retornoSeg);
                }
                return listRetornoSegO;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento O.", ex);
            }


        }

        /// <summary>
        /// Parses Segment N lines. The two characters at index 17 select the annex: 01 fills
        /// Anexo17 and nulls Anexo16_18, and any other value does the opposite. The kept annex is
        /// written into rather than created, so it must already exist on a new SegmentoN or the
        /// line fails.
        /// </summary>
        public List<SegmentoN> carregarRetornoN(List<string> retorno)
        {

            List<SegmentoN> listRetornoSegN = new List<SegmentoN>();

            try
            {
                foreach (string linha in retorno)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    SegmentoN retornoSeg = new SegmentoN();
                    AnexoC16_18 anexoC16_18 = new AnexoC16_18();
                    AnexoC17 anexoC17 = new AnexoC17();
                    controle.NrBanco = linha.Substring(0, 3);
                    controle.Lote = Convert.ToInt32(linha.Substring(3, 4));
                    controle.Registro = Convert.ToInt32(linha.Substring(7, 1));
                    servico.NrRegistro = Convert.ToInt32(linha.Substring(8, 5));
                    servico.Segmento = linha.Substring(13, 1);
                    servico.TipoMovimento = Convert.ToInt32(linha.Substring(14, 1));
                    servico.CodigoMovimento = Convert.ToInt32(linha.Substring(15, 2));
                    // Only 01 selects Anexo17, and AnexoC35 is never filled here, so any other
                    // line is read at the Anexo16_18 offsets.
                    if (linha.Substring(17, 2) == "01")
                    {
                        retornoSeg.Anexo16_18 = null;
                        retornoSeg.Anexo17.mesAnoCompetencia = linha.Substring(23, 6);
                        // The 14-character slice gets its comma at index 12, leaving two decimals.
                        retornoSeg.Anexo17.valorPagamento = util.convertToDouble(linha.Substring(85, 14).Insert(12, ","));
                        retornoSeg.Anexo17.dataArrecadacao = util.convertToDate(linha.Substring(99, 8), true).ToString();
                        retornoSeg.Anexo17.nomeContribuinte = linha.Substring(165, 30);
                        retornoSeg.Anexo17.cnpjContribuinte = linha.Substring(29, 14);

                    }
                    else
                    {
                        retornoSeg.Anexo17 = null;
                        retornoSeg.Anexo16_18.codigoReceita = linha.Substring(19, 4);
                        // Example: the slice 00000000012345 becomes 000000000123,45 before
                        // conversion.
                        retornoSeg.Anexo16_18.valorPrincipal = util.convertToDouble(linha.Substring(63, 14).Insert(12, ","));
                        retornoSeg.Anexo16_18.dataPagamento = util.convertToDate(linha.Substring(127, 8), true).ToString();
                        retornoSeg.Anexo16_18.dataVencimento = util.convertToDate(linha.Substring(119, 8), true).ToString();
                        retornoSeg.Anexo16_18.nomeContribuinte = linha.Substring(165, 30);
                        retornoSeg.Anexo16_18.cpfCnpjContribuinte = linha.Substring(24, 14);
                    }

                    retornoSeg.SeuNumero = linha.Substring(195, 20);
                    retornoSeg.NossoNumero = linha.Substring(215, 15);
                    retornoSeg.Ocorrencia = this.setOcorrencia(linha.Substring(230, 10).TrimStart().Trim().TrimEnd());

                    retornoSeg.Controle = controle;
                    retornoSeg.Servico = servico;


                    listRetornoSegN.Add(retornoSeg);
                }
                return listRetornoSegN;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento N.", ex);
            }


        }

        /// <summary>
        /// Maps a trimmed occurrence code to its description. Matching is exact and case-sensitive,
        /// so lowercase or padded codes fall to the default, which returns the input followed by
        /// the not-registered text. An empty or null input gives just that suffix.
        /// </summary>
        public string setOcorrencia(string codigoOcorrencia)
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
                    Ocorrencia = "AN - CONTA CORRENTE DO FAVORECIDO INVÁLIDA / CONTA INVESTIMENTO EXTINTA EM - 30/04/2011";
                    break;
                case "AO":
                    Ocorrencia = "AO - NOME DO FAVORECIDO INVÁLIDO";
                    break;
                case "AP":
                    Ocorrencia = "AP - DATA DE PAGAMENTO / DATA DE VALIDADE / HORA DE LANÇAMENTO / ARRECADAÇÃO / APURAÇÃO INVÁLIDA";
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
                    Ocorrencia = "CI - CNPJ / CPF / IDENTIFICADOR / INSCRIÇÃO ESTADUAL / INSCRIÇÃO NO CAD / ICMS INVÁLIDO";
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
                    Ocorrencia = "RS - PAGAMENTO DISPONÍVEL PARA ANTECIPAÇÃO NO RISCO SACADO – MODALIDADE RISCO SACADO PÓS AUTORIZADO";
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


            // Upper-casing uses the current culture and changes only the default text, since every
            // listed description is already upper case. For example, an unknown ab becomes AB -
            // OCORRÊNCIA NÃO CADASTRADA.
            return Ocorrencia.ToUpper();
        }


    }
}
