using dalroLor_DDA.Layout.ControleServico;
using dalroLor_DDA.Utilidades;
using System;

namespace dalroLor_DDA.ServicosBancarios.Segmento_J
{
    /// <summary>
    /// One Segment J detail line: a single bill payment inside a batch. Setting NrLinhaDigitavel or
    /// CodigoBarras runs setBoleto, which fills bank, currency, check digit, due factor, value and
    /// free field. Those six properties then hold whatever the last decoded code gave, unless they
    /// are set again afterwards.
    /// </summary>
    public class clsSegmentoJ
    {
        /// <summary>
        /// Every instance has its own helper, used here for barcode conversion and extraction, for
        /// the document type and for date formatting.
        /// </summary>
        clsUtils util = new clsUtils();

        /// <summary>Controle</summary>
        public dalroLor_DDA.Layout.ControleServico.clsControle Controle { get; set; } = new clsControle();

        /// <summary>Controle</summary>
        public dalroLor_DDA.Layout.ControleServico.clsServico Servico { get; set; } = new clsServico();

        /// <summary> Código destinado à identificação do forncedor na conta corrente.
        /// 
        /// 13 	Número	Branco
        /// </summary>
        private int _ContaComplementar;

        /// <summary>
        /// Serve para preencher o número da conta-corrente no layout de acordo com o solicitado pelo banco;
        /// não preencher com dígito verificador de conta 
        /// </summary>
        public int ContaComplementar
        {
            set { _ContaComplementar = value; }
            get { return _ContaComplementar; }
        }

        /// <summary>Conta Favorecido</summary>
        public dalroLor_DDA.ContaBancaria.clsConta ContaFavorecido { get; set; } = new ContaBancaria.clsConta();

        /// <summary>Conta do Cliente</summary>
        public dalroLor_DDA.ContaBancaria.clsConta ContaDDA { get; set; } = new ContaBancaria.clsConta();

        /// <summary>
        /// Starts empty so that no decoding runs until a real line is assigned.
        /// </summary>
        private string _NrLinhaDigitavel = "";
        /// <summary> Linha digitável do código de barras
        /// Número inteiro de 47 posições
    	/// Preencher com os dados do Código de Barras - Modelo “LD”
        /// </summary>
        public string NrLinhaDigitavel
        {
            get { return _NrLinhaDigitavel; }
            set
            {
                // The raw line is stored before conversion, so a line that fails to convert stays
                // in the property while the exception propagates.
                _NrLinhaDigitavel = value;
                try
                {
                    // A null or empty line replaces the stored line but leaves CodigoBarras and
                    // the decoded fields as they were.
                    if (!String.IsNullOrEmpty(value))
                    {
                        // The 47-position line is converted to the 44-position barcode first,
                        // because setBoleto reads positions of the barcode. Assigning CodigoBarras
                        // also triggers that property's own setter.
                        CodigoBarras = util.convertToCodigoDeBarras(value);
                        setBoleto(CodigoBarras);
                    }
                }
                catch (Exception e)
                {
                    // Any failure in conversion or extraction reaches the caller as this one
                    // message, with the original exception kept as the inner one.
                    throw new Exception("A linha digitável não é válida.", e);
                }
            }
        }

        /// <summary>
        /// Código de barras do código de barras
        /// Número inteiro de 44 posições
        /// </summary>
        private string _CodigoBarras = "";
        public string CodigoBarras
        {
            get { return _CodigoBarras; }
            set
            {
                // Unlike NrLinhaDigitavel, exceptions from decoding here reach the caller
                // unwrapped.
                _CodigoBarras = value;
                // A null or empty value is stored without touching the decoded fields.
                if (!String.IsNullOrEmpty(value))
                {
                    setBoleto(value);
                }
            }
        }

        /// <summary>
        /// Código do Banco do código de barras
        /// </summary>
        private string _NrBancoCodigoBarra = "";
        public string NrBancoCodigoBarra
        {
            set { _NrBancoCodigoBarra = value; }
            get { return _NrBancoCodigoBarra; }
        }

        /// <summary>
        /// Dígito verificador do código de barras
        /// </summary>
        private string _DVCodigoBarras = "0";
        public string DvCodigoBarras
        {
            set { _DVCodigoBarras = value; }
            get { return _DVCodigoBarras; }
        }

        /// <summary>
        /// Fator de vencimento do código de barras
        /// </summary>
        private string _FatorVencimento = "0";
        public string FatorDeVencimento
        {
            set { _FatorVencimento = value; }
            get { return _FatorVencimento; }
        }

        /// <summary>
        /// Valor do código de barras
        /// </summary>
        private string _ValorCodigoBarra = "0";
        public string ValorCodigoBarra
        {
            set { _ValorCodigoBarra = value; }
            get { return _ValorCodigoBarra; }
        }

        /// <summary>
        /// Campo Livre do código de barras
        /// </summary>
        private string _CampoLivreCodigoBarra = "";
        public string CampoLivreCodigoBarra
        {
            set { _CampoLivreCodigoBarra = value; }
            get { return _CampoLivreCodigoBarra; }
        }

        /// <summary>
        /// Nome do Favorecido da fatura
        /// </summary>
        private string _NomeFavorecido = "";
        public string NomeFavorecido
        {
            set { _NomeFavorecido = value; }
            get { return _NomeFavorecido; }
        }

        private int _ContaFornecedor;

        /// <summary>
        /// conta fornecedor verificação se concilia o fornecedor na empresa já possui conta
        /// </summary>
        public int ContaFornecedor
        {
            set { _ContaFornecedor = value; }
            get { return _ContaFornecedor; }
        }

        /// <summary>
        /// Tipo de inscrição do
    	/// Cedente
        /// </summary>
        private int _TipoInscricaoCedente = 0;
        public int TipoInscricaoCedente
        {
            set { _TipoInscricaoCedente = value; }
            get { return _TipoInscricaoCedente; }
        }

        /// <summary>
        /// CNPJ/CPF/CEI do Cedente
        /// </summary>
        private string _NrCpfCnpjCedente = "";
        public string NrCpfCnpjCedente
        {
            set
            {
                _NrCpfCnpjCedente = value;
                // The inscription type is derived again on every set, so a TipoInscricaoCedente
                // assigned before the document number is replaced.
                TipoInscricaoCedente = util.setTipoInscricao(value);
            }
            get { return _NrCpfCnpjCedente; }
        }

        /// <summary>
        /// Nome da empresa do Cedente
        /// </summary>
        private string _NomeCedente = "";
        public string NomeCedente
        {
            set { _NomeCedente = value; }
            get { return _NomeCedente; }
        }

        /// <summary>
        /// Data do Vencimento da fatura
        /// </summary>
        private string _DataDeVencimento = "";
        public string DataDeVencimento
        {
            set
            {
                _DataDeVencimento = value;
                // The text is parsed with DateTime.Parse under the current culture, and the
                // helper's formatted result is stored in DataVencimento.
                if (!String.IsNullOrEmpty(value))
                    DataVencimento = util.extrairData(DateTime.Parse(DataDeVencimento));
            }
            get { return _DataDeVencimento; }
        }

        /// <summary>
        /// Data do Vencimento da fatura
        /// </summary>
        private string _DataVencimento = "";
        public string DataVencimento
        {
            set { _DataVencimento = value; }
            get
            {
                if (!String.IsNullOrEmpty(DataDeVencimento))
                    _DataVencimento = util.extrairData(DateTime.Parse(DataDeVencimento));

                return _DataVencimento;
            }
        }

        /// <summary>
        /// Valor Nominal do Título da fatura
        /// </summary>
        private double _ValorTitulo = 0;
        public double ValorTitulo
        {
            set { _ValorTitulo = value; }
            get { return _ValorTitulo; }
        }
        /// <summary>
        /// Valor do Desconto incondicional
        /// </summary>
        private double _Desconto = 0;
        public double Desconto
        {
            set { _Desconto = value; }
            get { return _Desconto; }
        }

        /// <summary>
        /// Valor dos Juros a ser pago
        /// </summary>
        private double _Juros = 0;
        public double Juros
        {
            set { _Juros = value; }
            get { return _Juros; }
        }

        /// <summary>
        /// Valor da Multa a ser pago
        /// </summary>
        private double _Multa = 0;
        public double Multa
        {
            set { _Multa = value; }
            get { return _Multa; }
        }

        /// <summary>
        /// Valor do acrescimo a ser pago (Se for sem valor, enviar Zeros)
        /// </summary>
        private double _Acrescimos = 0;
        public double Acrescimos
        {
            set { _Acrescimos = value; }
            get { return _Acrescimos; }
        }

        /// <summary>
        /// Data pagamento
        /// </summary>
        private string _DataPagamento = "";
        public string DatadePagamento
        {
            set
            {
                _DataPagamento = value;
                if (!String.IsNullOrEmpty(value))
                    DataPagamento = util.extrairData(DateTime.Parse(DatadePagamento));
            }
            get { return _DataPagamento; }
        }

        /// <summary>
        /// Data de pagamento 
        /// </summary>
        public string DataPagamento
        {
            set { _DataPagamento = value; }
            get
            {
                return _DataPagamento;
            }
        }
        /// <summary>
        /// Valor do pagamento
        /// </summary>
        private double _ValorPagamento = 0;
        public double ValorPagamento
        {
            set { _ValorPagamento = value; }
            get { return _ValorPagamento; }
        }

        /// <summary>
        /// Quantidade da moeda
        /// </summary>
        private long _QtdMoeda = 0;
        public long QtdMoeda
        {
            set { _QtdMoeda = value; }
            get { return _QtdMoeda; }
        }

        /// <summary>
        /// Seu número
        /// </summary>
        private string _SeuNumero = "";
        public string SeuNumero
        {
            set { _SeuNumero = value; }
            get { return _SeuNumero; }
        }

        /// <summary>
        /// Número do documento de cobrança gerado 
        /// pelo Sistema de Cobrança do Banco
        /// </summary>
        private string _NossoNumero = "";
        public string NossoNumero
        {
            set { _NossoNumero = value; }
            get { return _NossoNumero; }
        }

        /// <summary>
        /// Codigo da Moeda da fatura ex: 9-Reais (default)
        /// </summary>
        private int _CodigoMoeda = 9;
        public int CodigoMoeda
        {
            set { _CodigoMoeda = value; }
            get { return _CodigoMoeda; }
        }

        /// <summary>
        /// Identifica o lançamento..
        /// a) Definido no contrato de prestação de
        /// serviço, conforme artigo 3º da Circular 1764 4/05
        /// do Banco Central 
        /// </summary>
        private string _CodigoLancamento = "";
        public string CodigoLancamento
        {
            set { _CodigoLancamento = value; }
            get { return _CodigoLancamento; }
        }

        /// <summary>
        /// Caso existe o código juntamente variáveis: brancas 
        /// </summary>
        private long _Zeros = 0;
        public long Zeros
        {
            set { _Zeros = value; }
            get { return _Zeros; }
        }

        /// <summary>
        /// CNAB - CONTROLE DA LINHA DO ARQUIVO
        /// </summary>
        private string _Cnab = "";
        public string CNAB
        {
            set { _Cnab = value; }
            get { return _Cnab; }
        }

        /// <summary>
        /// 10/10/2020 - responsavel pelo segmento da linha do arquivo
        /// </summary>
        private string _Ocorrencia = "";
        public string Ocorrencia
        {
            set { _Ocorrencia = value; }
            get { return _Ocorrencia; }
        }

        /// <summary>
        /// Gives each reference member a fresh instance of its own, so two segments built this way
        /// never share control, service or account objects.
        /// </summary>
        public clsSegmentoJ()
        {
            Controle = new clsControle();
            Servico = new clsServico();
            ContaFavorecido = new ContaBancaria.clsConta();
            ContaDDA = new ContaBancaria.clsConta();
        }

        /// <summary>
        /// Assignments run in the order below, and each later one wins. The barcode fields and
        /// CodigoMoeda passed as arguments replace what decoding the line or barcode produced,
        /// defaults included. The type derived from nrcpfcnpjcedente replaces tipoinscricaocedente.
        /// </summary>
        public clsSegmentoJ(clsControle controle, clsServico servico
            , dalroLor_DDA.ContaBancaria.clsConta ContaFavorecido
            , dalroLor_DDA.ContaBancaria.clsConta ContaDDA
            , int contacomplementar = 0
            , string nrlinhadigitavel = ""
            , string codigobarras = ""
            , string nrbancocodigobarra = ""
            , string dvcodigobarras = "0"
            , string fatorvencimento = "0"
            , string valorcodigobarra = "0"
            , string campolivrecodigobarra = ""
            , string nomefavorecido = ""
            , int tipoinscricaocedente = 0
            , string nomecedente = ""
            , string nrcpfcnpjcedente = ""
            , string datadevencimento = ""
            , double valortitulo = 0.0
            , double desconto = 0.0
            , double juros = 0.0
            , double multa = 0.0
            , double acrescimos = 0.0
            , string datapagamento = ""
            , double valorpagamento = 0.0
            , long qtdmoeda = 0
            , string seunumero = ""
            , string nossonumero = ""
            , int codigomoeda = 9
            , long zeros = 0
            , string ocorrencia = ""
            , string cnab = ""
            , int contaFornecedor = 0
            )
        {
            try
            {
                Controle = new clsControle();
                Servico = new clsServico();
                this.ContaFavorecido = new ContaBancaria.clsConta();
                this.ContaDDA = new ContaBancaria.clsConta();

                // Controle and Servico reference the caller's objects, not copies, so changes made
                // through either side show in both.
                Controle = controle;
                Servico = servico;
                this.ContaComplementar = contacomplementar;
                // The line is decoded first, so the CodigoBarras assignment on the next line
                // decides the final barcode value.
                NrLinhaDigitavel = nrlinhadigitavel;
                CodigoBarras = codigobarras;
                NrBancoCodigoBarra = nrbancocodigobarra;
                DvCodigoBarras = dvcodigobarras;
                FatorDeVencimento = fatorvencimento;
                ValorCodigoBarra = valorcodigobarra;
                CampoLivreCodigoBarra = campolivrecodigobarra;
                NomeFavorecido = nomefavorecido;
                TipoInscricaoCedente = tipoinscricaocedente;
                NomeCedente = nomecedente;
                NrCpfCnpjCedente = nrcpfcnpjcedente;
                DataDeVencimento = datadevencimento;
                ValorTitulo = valortitulo;
                Desconto = desconto;
                Juros = juros;
                Multa = multa;
                Acrescimos = acrescimos;
                DatadePagamento = datapagamento;
                ValorPagamento = valorpagamento;
                QtdMoeda = qtdmoeda;
                SeuNumero = seunumero;
                NossoNumero = nossonumero;
                CodigoMoeda = codigomoeda;
                Zeros = zeros;
                Ocorrencia = ocorrencia;
                CNAB = cnab;
                this.ContaFornecedor = contaFornecedor;
            }
            catch (NullReferenceException e)
            {
                throw (new NullReferenceException("Erro na criação do objeto do Segmento J com parametros." + e.Message));
            }
            catch (Exception e)
            {
                throw (new Exception("Erro na criação do objeto do Segmento J com parametros.", e));
            }
        }

        /// <summary>
        /// A shallow copy. Controle and Servico are shared with the source. The line and barcode
        /// are decoded again, and the source's stored fields then overwrite the decoded ones. A
        /// null source fails with a NullReferenceException.
        /// </summary>
        public clsSegmentoJ(clsSegmentoJ segmento)
        {
            try
            {
                Controle = new clsControle();
                Servico = new clsServico();
                this.ContaFavorecido = new ContaBancaria.clsConta();
                this.ContaDDA = new ContaBancaria.clsConta();

                Controle = segmento.Controle;
                Servico = segmento.Servico;
                this.ContaComplementar = segmento.ContaComplementar;
                // Decoding runs again here, so the source's own field values must be assigned
                // after these two lines to survive.
                NrLinhaDigitavel = segmento.NrLinhaDigitavel;
                CodigoBarras = segmento.CodigoBarras;
                NrBancoCodigoBarra = segmento.NrBancoCodigoBarra;
                DvCodigoBarras = segmento.DvCodigoBarras;
                FatorDeVencimento = segmento.FatorDeVencimento;
                ValorCodigoBarra = segmento.ValorCodigoBarra;
                CampoLivreCodigoBarra = segmento.CampoLivreCodigoBarra;
                NomeFavorecido = segmento.NomeFavorecido;
                TipoInscricaoCedente = segmento.TipoInscricaoCedente;
                NomeCedente = segmento.NomeCedente;
                NrCpfCnpjCedente = segmento.NrCpfCnpjCedente;
                DataDeVencimento = segmento.DataDeVencimento;
                ValorTitulo = segmento.ValorTitulo;
                Desconto = segmento.Desconto;
                Juros = segmento.Juros;
                Multa = segmento.Multa;
                Acrescimos = segmento.Acrescimos;
                DataPagamento = segmento.DataPagamento;
                ValorPagamento = segmento.ValorPagamento;
                QtdMoeda = segmento.QtdMoeda;
                SeuNumero = segmento.SeuNumero;
                NossoNumero = segmento.NossoNumero;
                CodigoMoeda = segmento.CodigoMoeda;
                Zeros = segmento.Zeros;
                Ocorrencia = segmento.Ocorrencia;
                CNAB = segmento.CNAB;
                this.ContaFornecedor = segmento.ContaFornecedor;
            }
            catch (NullReferenceException e)
            {
                throw (new NullReferenceException("Erro na criação do objeto do Segmento J com parametros." + e.Message));
            }
            catch (Exception e)
            {
                throw (new Exception("Erro na criação do objeto do Segmento J com parametros.", e));
            }
        }

        /// <summary>
        /// libera a instância do string na memória e evita erro de referência
        /// </summary>
        public void Dispose()
        {
            // Dispose(bool) has an empty body, so the only effect here is that the finalizer no
            // longer runs. The class does not implement IDisposable, so a using block cannot call
            // this.
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// libera a instância do string na memória e evita erro de referência
        /// </summary>
        /// <param name="disposing"></param>
        protected virtual void Dispose(Boolean disposing)
        {
        }

        /// <summary>
        /// destructor que executa o Dispose
        /// </summary>
        ~clsSegmentoJ()
        {
            Dispose(false);
        }

        /// <summary>
        /// Expects the 44-position barcode, not the 47-position typeable line. Each call overwrites
        /// all six decoded fields, including the default currency code 9.
        /// </summary>
        public void setBoleto(string Boleto)
        {
            NrBancoCodigoBarra = util.ExtrairBancoFavorecido(Boleto);
            CodigoMoeda = util.ExtrairMoeda(Boleto);
            DvCodigoBarras = util.ExtrairDigitoVerificador(Boleto);
            FatorDeVencimento = util.ExtrairFatorDeVencimento(Boleto);
            ValorCodigoBarra = util.ExtrairValor(Boleto);
            CampoLivreCodigoBarra = util.ExtrairCampoLivre(Boleto);
        }
    }
}
