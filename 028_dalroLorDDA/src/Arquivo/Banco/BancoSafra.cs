/*
 * Parses the text of a Safra return file into typed records. lerRetorno splits the text into CRLF
 * lines. It passes each line whose characters 2 to 8 read "RETORNO" to LinhaHeaderRetorno, which
 * appends a RetornoSafraHeader to HeaderArquivoRetorno, and it collects each line with "L" at
 * index 107 into lstSegmento. CarregarDadosRetornoSafraSegmento turns those collected lines into
 * ListaSegmentoLiquidacao. Every field is cut at a fixed zero-based offset, so header and segment
 * lines must be at least 400 characters long, and any shorter line raises an exception wrapped
 * with a Portuguese message.
 */
using dalroLor_DDA.Enums;
using dalroLor_DDA.Interfaces;
using dalroLor_DDA.Layout.ControleServico;
using dalroLor_DDA.Layout.HeaderArquivo;
using dalroLor_DDA.Layout.HeaderLote;
using dalroLor_DDA.Layout.TrailerArquivo;
using dalroLor_DDA.Layout.TrailerLote;
using dalroLor_DDA.ContaBancaria;
using dalroLor_DDA.Utilidades;
using System;
using System.Collections.Generic;
using dalroLor_DDA.ServicosBancarios.Segmento_Safra;

namespace dalroLor_DDA.Arquivo.Banco {
    public class BancoSafra {
        protected const string NrBanco = "422";
        protected clsUtils util = new clsUtils();
        protected clsControle controleArquivo = new clsControle();
        protected Entidade.clsEmpresa empresaArquivo = new Entidade.clsEmpresa();
        protected clsConta conta = new clsConta();
        protected clsInformacaoDoArquivo infoArquivo = new clsInformacaoDoArquivo();
        protected clsControle controleLote = new clsControle();
        protected clsServicoLote servicoLote = new clsServicoLote();
        protected Entidade.clsEmpresa dadosEmpresa = new Entidade.clsEmpresa();
        protected clsConta contaEmpresa = new clsConta();
        protected Entidade.clsEndereco enderecoEmpresa = new Entidade.clsEndereco();
        protected clsTrailerDoLote trailerLote = new clsTrailerDoLote();
        protected clsTrailerDoArquivo trailerArquivo = new clsTrailerDoArquivo();
        protected int layoutLote = 42;
        protected int Brad1 = 20;
        protected int Brad2 = 1;

        /// <summary>
        /// Created on the first header line. lerRetorno never clears it, so a second read appends
        /// to the headers already held.
        /// </summary>
        private List<RetornoSafraHeader> _headerArquivo;
        public List<RetornoSafraHeader> HeaderArquivoRetorno {
            get => _headerArquivo;
            set => _headerArquivo = value;
        }

        /// <summary>
        /// Replaced as a whole each time the segment lines are parsed. It keeps its earlier value
        /// when a file has no "L" lines.
        /// </summary>
        private List<RetornoSafraSegmento> _lstSegmentoLiquidacao;
        public List<RetornoSafraSegmento> ListaSegmentoLiquidacao{
            get => _lstSegmentoLiquidacao;
            set => _lstSegmentoLiquidacao = value;
        }

        protected int NrLote;
        protected int NrTotalLotes;

        protected int NrRegistro;
        protected int NrTotalRegistros;

        protected double VlTotalPagamentos;

        protected DateTime data;
        protected string conexao;

        public List<string> lstHeader;
        /// <summary>
        /// Raw "L" lines from the latest lerRetorno call. The list is replaced with a new one at
        /// the start of each call.
        /// </summary>
        public List<string> lstSegmento;

        protected string NrRemessa = "";

        public BancoSafra(){
        }
        ~BancoSafra (){}
        public string gerarRemessa (){ return ""; }

        /// <summary>
        /// Maps one header line to a RetornoSafraHeader by fixed offsets; for example, the customer
        /// name is the 30 characters starting at index 46. Null or empty input adds nothing. A line
        /// shorter than 400 characters makes Substring throw, nothing is added, and the error is
        /// rethrown with the original exception as its inner exception.
        /// </summary>
        public void LinhaHeaderRetorno(string linha){
            RetornoSafraHeader data = new RetornoSafraHeader();
            try{
                if (!string.IsNullOrEmpty(linha)){
                    data.CodigoAgencia = linha.Substring(0, 1);
                    data.CodigoArquivo = linha.Substring(1, 1);
                    data.IdentArquivo = linha.Substring(2, 7);
                    data.CodigoServico = linha.Substring(9, 2);
                    data.EdensServico = linha.Substring(11, 15);
                    data.NumeroConta = linha.Substring(26, 8);
                    data.CodigoAgencia = linha.Substring(37, 7);
                    data.NomeCliente = linha.Substring(46, 30);
                    data.BancoDepositante = linha.Substring(76, 3);
                    data.NomeBanco = linha.Substring(79, 15);
                    data.DataGeracao = linha.Substring(94, 6);
                    data.CPFCNPJCliente = linha.Substring(103, 14);
                    // Comes from the local clock when the line is parsed, not from the file, as
                    // day, month and four-digit year with no separators.
                    data.DataAtual = DateTime.Now.Date.ToString("ddMMyyyy");
                    data.NumeroArquivo = linha.Substring(388, 6);
                    data.NumeroSequencial = linha.Substring(394, 6);
                    if (HeaderArquivoRetorno == null)
                        HeaderArquivoRetorno = new List<RetornoSafraHeader>();
                    HeaderArquivoRetorno.Add(data);
                }
            }
            catch (Exception erro){
                throw new Exception("Erro durante o processamento da linha de Header.", erro);
            }
        }

        public void lerRetorno(string arquivo){
            lstHeader = new List<string>();
            lstSegmento = new List<string>();
            string tipoRegistro = "";
            // Splits only on CRLF and drops empty entries, so blank lines are skipped, while a
            // file using bare LF comes through as one long line. A null argument fails here,
            // before any try block.
            var linhas = new List<string>(arquivo.Split(new[] {"\r\n"}, 
                StringSplitOptions.RemoveEmptyEntries));
            foreach (var linha in linhas){
                try{
                    // Both substrings are read before either test, so every non-empty line needs
                    // at least 108 characters, or the whole read stops with the wrapped exception.
                    // A line that passes both tests is handled as a header and also kept as a
                    // segment.
                    string tipo = linha.Substring(2, 7);
                    tipoRegistro = linha.Substring(107, 1);
                    if (tipo == "RETORNO"){
                        LinhaHeaderRetorno(linha);
                    }
                    if(tipoRegistro == "L")
                        lstSegmento.Add(linha);
                }
                catch (Exception erro){
                    throw new Exception( "Erro ao carregar o retorno do arquivo bancário.", erro);
                }
                // Sits inside the loop, so the segments are reparsed from scratch after every
                // line, and the pass after the last line covers all "L" lines. Until an "L" line
                // appears, ListaSegmentoLiquidacao keeps whatever it held before.
                try{
                    if (lstSegmento.Count > 0){
                        ListaSegmentoLiquidacao = null;
                        ListaSegmentoLiquidacao = CarregarDadosRetornoSafraSegmento(lstSegmento);
                    }
                }
                catch(Exception erro){
                    throw new Exception("Erro ao carregar o retorno do arquivo bancário.", erro);
                }
            }
        }

        /// <summary>
        /// Builds one RetornoSafraSegmento per raw line, in input order, and an empty input gives
        /// an empty list. A single line under 400 characters aborts the whole conversion, and no
        /// partial list is returned.
        /// </summary>
        private List<RetornoSafraSegmento> CarregarDadosRetornoSafraSegmento(List<string> retorno){
            List<RetornoSafraSegmento> data = new List<RetornoSafraSegmento>();
            try{
                foreach (var linha in retorno){
                    RetornoSafraSegmento seg = new RetornoSafraSegmento();
                    seg.IdentificadorRegistro = linha.Substring(0, 1);
                    seg.CodigoInscricao = linha.Substring(1, 1);
                    seg.NumeroInstrucao = linha.Substring(3, 14);
                    seg.NumeroConta = linha.Substring(17, 8);
                    seg.CodigoAgencia = linha.Substring(28, 7);
                    seg.UsoExclusivo = linha.Substring(37, 25);
                    seg.CodigoFornecedor = linha.Substring(62, 14);
                    seg.TipoDocumento = linha.Substring(76, 3);
                    seg.NumeroCompromisso = linha.Substring(79, 10);
                    seg.SequenciaCompromisso = linha.Substring(89, 1);
                    seg.DataPagamentoCompromisso = linha.Substring(90, 8);
                    seg.DataVencimentoCompromisso = linha.Substring(98, 8);
                    seg.NegociacaoCompromisso = linha.Substring(106, 1);
                    seg.CodigoOperacao = linha.Substring(107, 1);
                    seg.CodigoOcorrencia = linha.Substring(108, 2);
                    seg.DataOcorrencia = linha.Substring(110, 6);
                    seg.SeuNumeroCompromisso = linha.Substring(116, 10);
                    seg.BancoDestino = linha.Substring(126, 3);
                    seg.NumeroLote = linha.Substring(129, 6);
                    seg.SequenciaLote = linha.Substring(135, 4);
                    seg.TipoPagamento = linha.Substring(139, 3);
                    seg.DataVencimento = linha.Substring(146, 6);
                    // Amounts are stored as raw digit strings; no numeric or decimal conversion
                    // happens here.
                    seg.ValorCompromisso = linha.Substring(152, 13);
                    seg.ValorMulta = linha.Substring(165, 13);
                    seg.ValorAbatido = linha.Substring(191, 13);
                    seg.ValorDesconto = linha.Substring(204, 13);
                    seg.ValorPago = linha.Substring(217, 12);
                    seg.ValorAutorizado = linha.Substring(230, 13);
                    seg.TipoPagamento = linha.Substring(243, 3);
                    seg.BancoDestino = linha.Substring(246, 3);
                    seg.AgenciaDestino = linha.Substring(249, 7);
                    seg.CompDestino = linha.Substring(256, 3);
                    seg.NumeroContaDestino = linha.Substring(259, 10);
                    seg.NomeAgenciaDestino = linha.Substring(269, 20);
                    seg.NumeroCheque = linha.Substring(289, 6);
                    seg.DsFornecedor = linha.Substring(295, 30);
                    seg.SacadorAvalista = linha.Substring(325, 20);
                    seg.NumeroLancamento = linha.Substring(345, 9);
                    seg.CodigoISPB = linha.Substring(354, 8);
                    seg.AgenciaPagamento = linha.Substring(376, 7);
                    seg.DataPagamento = linha.Substring(384, 6);
                    seg.CodigoMoeda = linha.Substring(390, 4);
                    seg.NumeroSequencial = linha.Substring(394, 6);
                    data.Add(seg);
                }

                return data;
            }
            catch (Exception e){
                throw new Exception("Erro ao carregar o retorno no Segmento.", e);
            }
        }
    }
}
