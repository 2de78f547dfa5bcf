/*
 * Tests the technical-notes feed against a local fake feed server. BlogFeed.Endereco is a static
 * address pointed at each server. VerificaConexao reports whether that server answers.
 * Noticias.ObterNotasTecnicas loads the current month's items for the product into UltimasNoticias
 * and raises PropertyChanged only when the load succeeds.
 */
using FeedApi;
using nMivorio.Feed;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Xunit;

namespace nMivorio.Feed.Tests
{
    // BlogFeed.Endereco is process-wide, so these run one at a time.
    [Collection("Feed")]
    public class NoticiasTests
    {
        [Fact]
        public async Task VerificaConexao_diz_se_o_servidor_do_feed_responde()
        {
            using (var servidor = new FeedApiServer())
            {
                BlogFeed.Endereco = servidor.BaseUrl;
                Assert.True(await BlogFeed.VerificaConexao());
            }
            // Once the using block has disposed the server, the same address no longer answers.
            Assert.False(await BlogFeed.VerificaConexao());
        }

        [Fact]
        public void ObterNotasTecnicas_traz_as_noticias_do_mes_do_produto_e_avisa()
        {
            using (var servidor = new FeedApiServer())
            {
                var hoje = DateTime.Today;
                var inicioMes = new DateTime(hoje.Year, hoje.Month, 1);
                // Only the first post should pass both filters: the second is dated the day before
                // the month began, and the third is tagged for another product.
                servidor.Publicar("Nova versão", "Versão com a nota técnica 2026.001", inicioMes.AddHours(9), "5000,5001");
                servidor.Publicar("Mês passado", "Antiga", inicioMes.AddDays(-1), "5000");
                servidor.Publicar("Outro produto", "Não é deste", hoje, "7000");
                BlogFeed.Endereco = servidor.BaseUrl;

                var noticias = new Noticias();
                var avisos = new List<string>();
                noticias.PropertyChanged += (s, e) => avisos.Add(e.PropertyName);
                noticias.ObterNotasTecnicas();

                var noticia = Assert.Single(noticias.UltimasNoticias);
                Assert.Equal("Nova versão", noticia.Title);
                Assert.Equal(inicioMes.AddHours(9), noticia.Date);
                // Exactly one change notice is raised, named UltimasNoticias.
                Assert.Equal(new[] { "UltimasNoticias" }, avisos);
            }
        }

        [Fact]
        public void ObterNotasTecnicas_com_o_servidor_fora_mantem_a_lista_sem_avisar()
        {
            // The server is started and disposed only to obtain an address nothing answers on.
            using (var servidor = new FeedApiServer())
                BlogFeed.Endereco = servidor.BaseUrl;

            var noticias = new Noticias();
            var anterior = noticias.UltimasNoticias;
            bool avisou = false;
            noticias.PropertyChanged += (s, e) => avisou = true;
            noticias.ObterNotasTecnicas();

            // On failure the existing list object is kept and no notice is raised.
            Assert.Same(anterior, noticias.UltimasNoticias);
            Assert.False(avisou);
        }
    }
}
