/*
 * Holds the service settings of a batch header: operation type, service type, payment kind,
 * commitment type, payment form, batch layout and CNAB. Values arrive by constructor, by copy, or
 * through setServicoLote, which builds a new object instead of changing the current one.
 */
using System;

namespace dalroLor_DDA.Layout.HeaderLote
{
    public class clsServicoLote
    {
        /// <summary>
        /// This field default matches the constructor default, so both the empty constructor and
        /// the value-taking constructor yield "C" when no operation type is given.
        /// </summary>
        private string _TipoOperacao = "C";
        private int _TipoServico = 0;
        private string _TipoPagamento = "";
        private int _TipoCompromisso = 0;
        private int _FormaPagamento = 0;
        private int _LayoutLote = 0;
        private string _Cnab = "";


        public clsServicoLote()
        {
        }

        /// <summary>
        /// TipoPagamento, TipoCompromisso and CNAB are parameters of neither this constructor, the
        /// copy constructor nor setServicoLote, so they are set only through their properties.
        /// </summary>
        public clsServicoLote(string tipoOperacao = "C", int tipoServco = 0, int formapagamento = 0, int layout = 0)
        {
            this.TipoOperacao = tipoOperacao;
            this.TipoServico = tipoServco;
            this.FormaPagamento = formapagamento;
            this.LayoutLote = layout;
        }

        public clsServicoLote(clsServicoLote servico)
        {
            this.TipoOperacao = servico.TipoOperacao;
            this.TipoServico = servico.TipoServico;
            this.FormaPagamento = servico.FormaPagamento;
            this.LayoutLote = servico.LayoutLote;
        }

        public virtual string TipoOperacao
        { get { return _TipoOperacao; } set { _TipoOperacao = value; } }

        public int TipoServico
        { get { return _TipoServico; } set { _TipoServico = value; } }
        public int FormaPagamento
        { get { return _FormaPagamento; } set { _FormaPagamento = value; } }

        public int LayoutLote
        { get { return _LayoutLote; } set { _LayoutLote = value; } }
        public string CNAB
        { get { return _Cnab; } set { _Cnab = value; } }
        public string TipoPagamento { get => _TipoPagamento; set => _TipoPagamento = value; }
        public int TipoCompromisso { get => _TipoCompromisso; set => _TipoCompromisso = value; }

        /// <summary>
        /// Returns a new instance built from the arguments and leaves this one untouched. Called
        /// with no arguments, it gives the same values as new clsServicoLote(). It is virtual, so a
        /// subclass can return its own configured object.
        /// </summary>
        public virtual clsServicoLote setServicoLote(string tipoOperacao = "C", int tipoServico = 0,
            int formapagamento = 0, int layout = 0)
        {

            return new clsServicoLote
            {
                TipoOperacao = tipoOperacao,
                TipoServico = tipoServico,
                FormaPagamento = formapagamento,
                LayoutLote = layout
            };
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
        }

        ~clsServicoLote()
        {
            this.Dispose(false);
        }

    }

}
