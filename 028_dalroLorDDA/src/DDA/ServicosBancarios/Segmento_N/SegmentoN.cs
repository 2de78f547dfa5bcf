/*
 * Holds the data of one N segment record: registry numbers, identifiers, the favoured and DDA
 * accounts, control and service parts, and three annex objects. Segmento starts as "N" and
 * NossoNumero and Ocorrencia as empty strings, while SeuNumero and NomeCedente start null. Every
 * reference member is created up front, so callers can set nested fields without null checks
 * unless they assign null themselves.
 */
using System;
using dalroLor_DDA.Utilidades;
using dalroLor_DDA.Layout.ControleServico;
using dalroLor_DDA.ContaBancaria;

namespace dalroLor_DDA.DDA.ServicosBancarios.Segmento_N
{
    public class SegmentoN
    {
        #region Variáveis

        private String _segmento = "N";

        /// <summary>
        /// These numeric header fields stay 0 until set.
        /// </summary>
        public Int32 CodigoBanco { get; set; }
        public Int32 CodigoLote { get; set; }
        public Int32 TipoRegistro { get; set; }
        public Int32 NumeroRegistro { get; set; }

        public Int32 TipoMovimento { get; set; }

        public String Segmento
        {
            get { return _segmento; }
            set { _segmento = value; }
        }

        public String SeuNumero { get; set; }

        private String _NossoNumero = "";
        public String NossoNumero
        {
            get { return _NossoNumero; }
            set { _NossoNumero = value; }
        }

        private String _Ocorrencia = "";
        public String Ocorrencia
        {
            get { return _Ocorrencia; }
            set { _Ocorrencia = value; }
        }

        public String NomeCedente { get; set; }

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

        /// <summary>
        /// Both accounts start from the parameterless clsConta, so no bank lookup runs, TipoDeConta
        /// is "1" and CamaraCentralizadora is 18.
        /// </summary>
        private clsConta _contaFavorecido = new clsConta();
        public clsConta ContaFavorecido
        {
            get { return _contaFavorecido; }
            set { _contaFavorecido = value; }
        }

        private clsConta _contaDDA = new clsConta();
        public clsConta ContaDDA
        {
            get { return _contaDDA; }
            set { _contaDDA = value; }
        }
        
        private AnexoC17 _anexo17 = new AnexoC17();
        private AnexoC16_18 _anexo16_18 = new AnexoC16_18();
        /// <summary>
        /// Only this initializer creates AnexoC35. The constructors below replace the other two
        /// annexes but leave this one as created here.
        /// </summary>
        private AnexoC35 _anexoC35 = new AnexoC35();

        public AnexoC17 Anexo17
        {
            get { return _anexo17; }
            set { _anexo17 = value; }
        }

        public AnexoC16_18 Anexo16_18
        {
            get { return _anexo16_18; }
            set { _anexo16_18 = value; }
        }

        public AnexoC35 AnexoC35
        {
            get { return _anexoC35; }
            set { _anexoC35 = value; }
        }
        #endregion

        /// <summary>
        /// Replaces the objects made by the field initializers with new ones of the same types, so
        /// each SegmentoN owns its own control, service, account and annex instances.
        /// </summary>
        public SegmentoN()
        {
            this.Controle = new clsControle();
            this.Servico = new clsServico();
            this.ContaFavorecido = new clsConta();
            this.ContaDDA = new clsConta();
            this.Anexo17 = new AnexoC17();
            this.Anexo16_18 = new AnexoC16_18();
        }

        public SegmentoN(SegmentoN segmento)
        {
            this.Controle = new clsControle();
            this.Servico = new clsServico();
            this.ContaFavorecido = new clsConta();
            this.ContaDDA = new clsConta();
            this.Anexo17 = new AnexoC17();
            this.Anexo16_18 = new AnexoC16_18();
        }
    }
}
