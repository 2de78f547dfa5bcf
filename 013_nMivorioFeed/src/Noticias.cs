/*
 * Keeps the current month's feed items as a bindable list and refreshes it on demand. The
 * constructor starts with an empty list and fixes Url once, from the value of BlogFeed.Endereco at
 * that moment. ObterNotasTecnicas waits for the connectivity probe. Only if the probe succeeds
 * does it replace the list with the downloaded feed, which raises PropertyChanged.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Security.Principal;
using System.Threading.Tasks;

namespace nMivorio.Feed
{
    public class Noticias : INotifyPropertyChanged
    {
        #region Propriedades Privadas
        private IList<BlogFeed> _UltimasNoticias;
        #endregion

        #region Propriedades Públicas
        public string Url { get; private set; }
        public IList<BlogFeed> UltimasNoticias
        {
            get { return _UltimasNoticias; }
            set
            {
                _UltimasNoticias = value;
                // Fires on every assignment, even when the same list is set again, so bound views
                // refresh after each download.
                NotifyPropertyChanged("UltimasNoticias");
            }
        }

        public override int GetHashCode()
        {
            return UltimasNoticias.GetHashCode();
        }

        #endregion

        #region Notificações
        public event PropertyChangedEventHandler PropertyChanged;
        #endregion

        #region Construtores
        public Noticias()
        {
            InicializarNoticias();
        }
        #endregion

        #region Métodos Privados
        private void InicializarNoticias()
        {
            UltimasNoticias = new List<BlogFeed>();
            Url = ObtrUrl();
        }

        private string ObtrUrl()
        {
            var dataInicial = DateTime.Today;
            // The range runs from day 1 of the current month through today; on the first of a
            // month both ends are the same day.
            dataInicial = new DateTime(DateTime.Today.Year, DateTime.Today.Month, 1);

            var initDate = dataInicial.ToString("yyyy-MM-dd");
            var endDate = DateTime.Now.ToString("yyyy-MM-dd");

            return BlogFeed.Endereco + @"?r=api%2FgetComunicate%2F&productId=5000&beginCreatedAt=" + initDate + "&endCreatedAt=" + endDate + "&title&type=0&description";
        }

        private void NotifyPropertyChanged(string info)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(info));
        }
        #endregion

        #region Métodos Públicos
        public void ObterNotasTecnicas()
        {
            bool resultado = false;
            // Task.Run plus GetResult blocks the caller until the probe completes, so this method
            // returns only after any refresh.
            Task.Run(async () => { resultado = await BlogFeed.VerificaConexao(); }).GetAwaiter().GetResult();
            // After a failed probe the existing list is kept and no event fires.
            if (resultado)
            {
                UltimasNoticias = BlogFeed.ObterFeeds<List<BlogFeed>>(this.Url);
            }
        }
        #endregion
    }
}
