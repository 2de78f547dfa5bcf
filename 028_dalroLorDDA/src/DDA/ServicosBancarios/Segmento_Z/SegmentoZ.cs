/*
 * Holds one Z segment record: the four numeric header fields, authentication text, occurrence text
 * and its own control and service parts. Autenticacao and Ocorrencia start as empty strings and
 * the numbers start at 0. The default constructor replaces the initializer-made Controle and
 * Servico with new instances, so each segment owns its own.
 */
using System;
using dalroLor_DDA.Utilidades;
using dalroLor_DDA.Layout.ControleServico;

namespace dalroLor_DDA.DDA.ServicosBancarios.Segmento_Z
{
    public class SegmentoZ
    {
        #region Variáveis

        public Int32 CodigoBanco { get; set; }
        public Int32 CodigoLote { get; set; }
        public Int32 TipoRegistro { get; set; }
        public Int32 NumeroRegistro { get; set; }

        private String _Autenticacao = "";
        public String Autenticacao
        {
            get { return _Autenticacao; }
            set { _Autenticacao = value; }
        }

        private String _Ocorrencia = "";
        public String Ocorrencia
        {
            get { return _Ocorrencia; }
            set { _Ocorrencia = value; }
        }

        private clsUtils _util = new clsUtils();
        public clsUtils Util
        {
            get { return _util; }
            set { _util = value; }
        }

        private clsControle _controle = new clsControle();
        public clsControle Controle
        {
            get { return _controle; }
            set { _controle = value; }
        }

        private clsServico _servico = new clsServico();
        public clsServico Servico
        {
            get { return _servico; }
            set { _servico = value; }
        }
        #endregion

        public SegmentoZ()
        {
            Controle = new clsControle();
            Servico = new clsServico();
        }

        public SegmentoZ(SegmentoZ segmento)
        {
            Controle = new clsControle();
            Servico = new clsServico();
        }
    }
}
