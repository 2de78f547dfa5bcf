// Stand-in for the vendor's news feed server (http://central.internal.example/ and
// http://central.external.example/), endpoint "?r=api/getComunicate/": it lists the news
// published for a product between two creation dates. News are published into it with Publicar.
using LocalApi;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;

namespace FeedApi
{
    public class FeedApiServer : LocalApiServer
    {
        class Noticia
        {
            public int id;
            public string title, permalink, content, excerpt, author, products;
            public DateTime date;
            public string[] tags;
        }

        readonly List<Noticia> noticias = new List<Noticia>();

        /// <summary>Publishes a news item for the given product ids (comma separated) and returns its id.</summary>
        public int Publicar(string titulo, string conteudo, DateTime data, string produtos, string autor = "Suporte")
        {
            lock (noticias)
            {
                var n = new Noticia
                {
                    id = noticias.Count + 1,
                    title = titulo,
                    content = conteudo,
                    excerpt = conteudo.Length > 40 ? conteudo.Substring(0, 40) : conteudo,
                    author = autor,
                    date = data,
                    products = produtos,
                    tags = new string[0]
                };
                n.permalink = BaseUrl + "noticia/" + n.id;
                noticias.Add(n);
                return n.id;
            }
        }

        protected override LocalResponse Handle(LocalRequest request)
        {
            if (request.Method != "GET" || request.Path != "/" || request.QueryValue("r") != "api/getComunicate/")
                return LocalResponse.Text(404, "");

            if (!DateTime.TryParseExact(request.QueryValue("beginCreatedAt"), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, out var inicio) ||
                !DateTime.TryParseExact(request.QueryValue("endCreatedAt"), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, out var fim))
                return LocalResponse.Text(400, "[]");

            string produto = request.QueryValue("productId");
            List<Noticia> lista;
            lock (noticias)
                lista = noticias.Where(n => n.products.Split(',').Select(p => p.Trim()).Contains(produto)
                                            && n.date.Date >= inicio && n.date.Date <= fim)
                                .OrderByDescending(n => n.date).ToList();

            var json = JsonConvert.SerializeObject(lista.Select(n => new
            {
                n.id, n.title, n.permalink, n.content, n.excerpt, n.author,
                date = n.date.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture),
                n.products, n.tags
            }));
            return LocalResponse.Text(200, json);
        }
    }
}
