/*
 * Models the complement that follows a payment entry: control and service blocks, the
 * beneficiary's company data and address, and a clsPagamento. It also holds a document code,
 * integer notice, ISPB and SIAPE codes, an occurrence string, CNAB, and a Pix key type and key.
 * The parameterized constructor copies the Pix pair out of pagamento at that moment, while the
 * copying constructor takes it from the source segment. The segment's Pix values therefore do not
 * follow later changes to Pagamento. clsListaA pairs one of these with a clsSegmentoA.
 */
using System;
using dalroLor_DDA.Layout.ControleServico;
using dalroLor_DDA.ServicosBancarios.Segmento_A;


namespace dalroLor_DDA.ServicosBancarios.Segmento_B

{
    public class clsSegmentoB

    {
        #region Atributos da classe clsSegmentoB
        private clsControle _Controle = new clsControle();
        private clsServico _Servico = new clsServico();
        private Entidade.clsEmpresa _DadosFavorecido = new Entidade.clsEmpresa();
        private Entidade.clsEndereco _EnderecoFavorecido = new Entidade.clsEndereco();
        private clsPagamento _Pagamento = new clsPagamento();
        private String _CodigoDocumentoFavorecido = "";
        /// <summary>
        /// Unlike clsSegmentoA, where Aviso is a string starting at "0", here it is an Int32
        /// starting at 0.
        /// </summary>
        private Int32 _Aviso = 0;
        /// <summary>
        /// Stored as Int32, so leading zeros are not kept: a code written as 00012345 is held as
        /// 12345.
        /// </summary>
        private Int32 _IdentificacaoDoBancoISPB = 0;
        private String _Ocorrencia = "";
        private Int32 _CodigoUGCentralizadoraSIAPE = 0;
        private String _Cnab = "";
        #endregion

        #region Metodos da classe clsSegmentoB
        public clsSegmentoB()
        {
            Controle = new clsControle();
            Servico = new clsServico();
            DadosFavorecido = new Entidade.clsEmpresa();
            EnderecoFavorecido = new Entidade.clsEndereco();
            Pagamento = new clsPagamento();
        }//FIM - Metodo construtor - SEM PARAMETRO

        //Metodo construtor - COM PARAMETROS
        public clsSegmentoB(clsControle controle, clsServico servico, Entidade.clsEmpresa dadosfavorecido, Entidade.clsEndereco enderecofavorecido, clsPagamento pagamento,
            String codigodocumentofavorecido = "", Int32 aviso = 0, Int32 identificacaodobancoispb = 0, String ocorrencia = "", Int32 codigougcentralizadorasiape = 0, String cnab = "")
        {
            // The empty objects are replaced right after by the arguments, so all five end up as
            // the caller's references.
            Controle = new clsControle();
            Servico = new clsServico();
            DadosFavorecido = new Entidade.clsEmpresa();
            EnderecoFavorecido = new Entidade.clsEndereco();
            Pagamento = new clsPagamento();

            Controle = controle;
            Servico = servico;
            DadosFavorecido = dadosfavorecido;
            EnderecoFavorecido = enderecofavorecido;
            Pagamento = pagamento;
            CodigoDocumentoFavorecido = codigodocumentofavorecido;
            Aviso = aviso;
            IdentificacaoDoBancoISPB = identificacaodobancoispb;
            Ocorrencia = ocorrencia;
            CodigoUGCentralizadoraSIAPE = codigougcentralizadorasiape;
            CNAB = cnab;
            // Reads pagamento without a null check, so a null pagamento throws
            // NullReferenceException here even though the earlier assignments have already run.
            // The two strings are captured now, so setting pagamento.ChavePix later leaves this
            // segment's ChavePix unchanged.
            this.TipoChavePix = pagamento.TipoChavePix;
            this.ChavePix = pagamento.ChavePix;            
        }
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
        }

        // Use C# destructor syntax for finalization code.
        ~clsSegmentoB()
        {
            // Simply call Dispose(false).
            Dispose(false);
        }
        /// <summary>
        /// Shallow copy that shares Controle, Servico, DadosFavorecido, EnderecoFavorecido and
        /// Pagamento with segmento. The Pix fields come from segmento itself, not from its
        /// Pagamento, so any difference between the two carries over.
        /// </summary>
        public clsSegmentoB(clsSegmentoB segmento)
        {
            Controle = new clsControle();
            Servico = new clsServico();
            DadosFavorecido = new Entidade.clsEmpresa();
            EnderecoFavorecido = new Entidade.clsEndereco();
            Pagamento = new clsPagamento();

            Controle = segmento.Controle;
            Servico = segmento.Servico;
            DadosFavorecido = segmento.DadosFavorecido;
            EnderecoFavorecido = segmento.EnderecoFavorecido;
            CodigoDocumentoFavorecido = segmento.CodigoDocumentoFavorecido;
            Aviso = segmento.Aviso;
            IdentificacaoDoBancoISPB = segmento.IdentificacaoDoBancoISPB;
            Ocorrencia = segmento.Ocorrencia;
            CodigoUGCentralizadoraSIAPE = segmento.CodigoUGCentralizadoraSIAPE;
            CNAB = segmento.CNAB;
            Pagamento = segmento.Pagamento;
            TipoChavePix = segmento.TipoChavePix;
            ChavePix = segmento.ChavePix;
        }//FIM - Método construtor

        #endregion

        #region Propriedades da classe clsSegmentoB
        public clsControle Controle
        {
            get { return _Controle; }
            set { _Controle = value; }
        }

        public clsServico Servico
        {
            get { return _Servico; }
            set { _Servico = value; }
        }

        public Entidade.clsEmpresa DadosFavorecido
        {
            get { return _DadosFavorecido; }
            set { _DadosFavorecido = value; }
        }

        public Entidade.clsEndereco EnderecoFavorecido
        {
            get { return _EnderecoFavorecido; }
            set { _EnderecoFavorecido = value; }
        }
        public clsPagamento Pagamento
        {
            get { return _Pagamento; }
            set { _Pagamento = value; }
        }
        public String CodigoDocumentoFavorecido
        {
            get { return _CodigoDocumentoFavorecido; }
            set { _CodigoDocumentoFavorecido = value; }
        }
        public Int32 Aviso
        {
            get { return _Aviso; }
            set { _Aviso = value; }
        }
        public Int32 IdentificacaoDoBancoISPB
        {
            get { return _IdentificacaoDoBancoISPB; }
            set { _IdentificacaoDoBancoISPB = value; }
        }
        public Int32 CodigoUGCentralizadoraSIAPE
        {
            get { return _CodigoUGCentralizadoraSIAPE; }
            set { _CodigoUGCentralizadoraSIAPE = value; }
        }
        public String Ocorrencia
        {
            get { return _Ocorrencia; }
            set { _Ocorrencia = value; }
        }
        public String CNAB
        {
            get { return _Cnab; }
            set { _Cnab = value; }
        }

        public String TipoChavePix
        {
            get { return _TipoChavePix; }
            set { _TipoChavePix = value; }
        }
        /// <summary>
        /// Field initializers run before any constructor body wherever they are declared, so
        /// TipoChavePix and ChavePix are empty after the parameterless constructor.
        /// </summary>
        private String _TipoChavePix = "";
        public String ChavePix
        {
            get { return _ChavePix; }
            set { _ChavePix = value; }
        }
        private String _ChavePix = "";
        #endregion
    }//FIM - Classe
}//FIM - Namespace
