/*
 * Wraps one SegmentoO as a list entry. Passing a segment or another ListaO stores that same
 * reference, so the entry shares its SegmentoO with the source and sees every later change to it.
 */
namespace dalroLor_DDA.DDA.ServicosBancarios.Segmento_O
{
    public class ListaO
    {
        private SegmentoO _transacao = new SegmentoO();
        public SegmentoO Transacao
        {
            get { return _transacao; }
            set { _transacao = value; }
        }
        public ListaO()
        {
            this.Transacao = new SegmentoO();
        }

        public ListaO(SegmentoO segemento)
        {
            this.Transacao = new SegmentoO();
            this.Transacao = segemento;
        }

        public ListaO(ListaO lista)
        {
            Transacao = new SegmentoO();
            Transacao = lista.Transacao;
        }
    }
}
