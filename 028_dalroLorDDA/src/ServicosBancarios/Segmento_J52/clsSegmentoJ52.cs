using dalroLor_DDA.Entidade;
using dalroLor_DDA.Utilidades;
using dalroLor_DDA.Layout.ControleServico;
using System;

namespace dalroLor_DDA.ServicosBancarios.Segmento_J52
{
    /// <summary>
    /// The optional J-52 record for a payment. It holds payer (Sacado), payee (Cedente) and drawer
    /// (Sacador) details, plus the payment key and TXID.
    /// </summary>
    public class clsSegmentoJ52
    {
        clsUtils util = new clsUtils();

        /// <summary>Controle</summary>
        public clsControle Controle { get; set; } = new clsControle();

        /// <summary>Controle</summary>
        public clsServico Servico { get; set; } = new clsServico();

        /// <summary>
        /// Código de Registro no Header do Lote
        /// </summary>
        private string _CodigoRegistroOpcional = "52";
        /// <summary>
        /// Defaults to "52", and no constructor changes it.
        /// </summary>
        public string CodigoRegistroOpcional
        {
            set { _CodigoRegistroOpcional = value; }
            get { return _CodigoRegistroOpcional; }
        }

        /// <summary>
        /// Dados do Favorecido
        /// </summary>
        public clsFornecedor Sacado { get; set; } = new clsFornecedor();

        /// <summary>
        /// Dados do Cedente
        /// </summary>
        public clsFornecedor Cedente { get; set; } = new clsFornecedor();

        /// <summary>
        /// Dados do Sacador
        /// </summary>
        public clsFornecedor Sacador { get; set; } = new clsFornecedor();

        /// <summary>
        /// CNAB - CONTROLE DA LINHA DO ARQUIVO
        /// </summary>
        private string _Cnab = "";
        public virtual string CNAB
        {
            set { _Cnab = value; }
            get { return _Cnab; }
        }

        /// <summary>
        /// CHAVEPAGAMENTO - CONTROLE DA LINHA DO ARQUIVO
        /// </summary>
        private string _ChavePagamento = "";
        public virtual string ChavePagamento
        {
            set { _ChavePagamento = value; }
            get { return _ChavePagamento; }
        }

        /// <summary>
        /// TXID - CONTROLE DA LINHA DO ARQUIVO
        /// </summary>
        private string _Txid = "";
        public virtual string TXID
        {
            set { _Txid = value; }
            get { return _Txid; }
        }

        public clsSegmentoJ52()
        {
            this.Controle = new clsControle();
            this.Servico = new clsServico();
            this.Sacado = new clsFornecedor();
            this.Cedente = new clsFornecedor();
            this.Sacador = new clsFornecedor();
        }

        /// <summary>
        /// Sacador defaults to null, and the argument replaces the fresh instance, so Sacador can
        /// be null after this constructor. In the parameterless one it never is. All five objects
        /// are shared with the caller.
        /// </summary>
        public clsSegmentoJ52(clsControle controle, clsServico servico, clsFornecedor sacado, clsFornecedor cedente, clsFornecedor sacador = null)
        {
            Controle = new clsControle();
            Servico = new clsServico();
            Sacado = new clsFornecedor();
            Cedente = new clsFornecedor();
            Sacador = new clsFornecedor();

            Controle = controle;
            Servico = servico;
            Sacado = sacado;
            Cedente = cedente;
            Sacador = sacador;
        }

        /// <summary>
        /// Only Controle, Servico and the three parties are taken from the source, as shared
        /// references. CNAB, ChavePagamento, TXID and CodigoRegistroOpcional keep their defaults.
        /// </summary>
        public clsSegmentoJ52(clsSegmentoJ52 segmento)
        {
            Controle = new clsControle();
            Servico = new clsServico();
            Sacado = new clsFornecedor();
            Cedente = new clsFornecedor();
            Sacador = new clsFornecedor();

            Controle = segmento.Controle;
            Servico = segmento.Servico;
            Sacado = segmento.Sacado;
            Cedente = segmento.Cedente;
            Sacador = segmento.Sacador;
        }

        /// <summary>
        /// libera a instância do string na memória e evita erro de referência
        /// </summary>
        public void Dispose()
        {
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
        ~clsSegmentoJ52()
        {
            Dispose(false);
        }
    }
}
