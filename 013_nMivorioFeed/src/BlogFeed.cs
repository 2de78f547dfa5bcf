/*
 * Holds one post read from the feed's JSON, plus static helpers that reach the feed server.
 * VerificaConexao sends a GET to Endereco and reports true only on HTTP 200. ObterFeeds downloads
 * a URL and deserializes the body into the requested type. Endereco is shared static state used by
 * the probe and by callers that build request URLs.
 */
using Newtonsoft.Json;
using System;
using System.Net;
using System.Net.Http;
using System.Security.Principal;
using System.Threading.Tasks;

namespace nMivorio.Feed
{
    public class BlogFeed
    {
        public int Id { get; set; }
        public string Title { get; set; } = "";
        public string Permalink { get; set; } = "";
        public string Content { get; set; } = "";
        public string Excerpt { get; set; } = "";
        public string Author { get; set; } = "";
        public DateTime Date { get; set; }
        public string Products { get; set; }
        public object Tags { get; set; }

        /// <summary>
        /// An empty body yields a fresh new T instead of a deserialized value. The url parameter
        /// defaults to empty.
        /// </summary>
        public static T ObterFeeds<T>(string url = "") where T : new()
        {

            using (WebClient client = new WebClient())
            {
                string contents = string.Empty;
                try
                {
                    contents = client.DownloadString(url);
                }
                catch (WebException exp)
                {
                    // The new exception keeps only the original message text after the prefix; the
                    // status and inner exception are not carried over.
                    throw new WebException("Erro ao tentar efetuar o download. " + exp.Message);
                }
                return !string.IsNullOrEmpty(contents) ? (JsonConvert.DeserializeObject<T>(contents)) : new T();
            }
        }

        /// <summary>
        /// Address of the feed server; by default the one the Windows domain picks.
        /// </summary>
        public static string Endereco { get; set; } = WindowsIdentity.GetCurrent().Name.Split('\\')[0] == "MIVORIO" ?
                    @"http://central.internal.example/" :
                    @"http://central.external.example/";

        public static async Task<bool> VerificaConexao()
        {
            try
            {
                HttpClient httpClient = new HttpClient();
                HttpResponseMessage response = await httpClient.GetAsync(Endereco + @"?r=api%2FgetComunicate%2F&productId=5000&beginCreatedAt=2021-02-01&endCreatedAt=2021-02-24&title&type=0&description");
                // Any status other than 200, including other 2xx codes, counts as unreachable.
                return response.StatusCode == HttpStatusCode.OK;
            }
            catch (WebException)
            {
                // Network, HTTP and timeout or cancellation failures all become false instead of
                // propagating.
                return false;
            }
            catch (HttpRequestException)
            {
                return false;
            }
            catch (TaskCanceledException)
            {
                return false;
            }
        }
    }
}
