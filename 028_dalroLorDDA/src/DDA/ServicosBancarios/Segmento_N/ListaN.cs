/*
 * Wraps one SegmentoN as a list entry. The constructors that take a segment or another ListaN
 * store the given reference, so the entry and its source share one SegmentoN and see each other's
 * changes.
 */
namespace dalroLor_DDA.DDA.ServicosBancarios.Segmento_N
{
    public class ListaN
    {
        private SegmentoN _transacao = new SegmentoN();
        public SegmentoN Transacao
        {
            get { return _transacao; }
            set { _transacao = value; }
        }
        public ListaN()
        {
            Transacao = new SegmentoN();
        }

        public ListaN(SegmentoN segemento)
        {
            Transacao = new SegmentoN();
            Transacao = segemento;
        }

        public ListaN(ListaN lista)
        {
            Transacao = new SegmentoN();
            Transacao = lista.Transacao;
        }
    }
}
