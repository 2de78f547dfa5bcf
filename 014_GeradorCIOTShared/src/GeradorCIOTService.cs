/*
 * Calls a remote CIOT HTTP API for a given document number: an API key built in the constructor is
 * sent to the /token endpoint to get a bearer token, and that token is cached and used by POSTs to
 * /gerar and /validar. Both public methods share the cached token and its expiry time, and each
 * fetches a new token when the cached one is empty or past its expiry. Each posts a JSON body with
 * a Documentacao field and pulls the CIOT out of the reply, accepting a bare JSON value, a
 * dados.ciot field or a Dados.CIOT field. Every HTTP call blocks on the async HttpClient results.
 */
using System;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Text.Json;

namespace GeradorCIOTShared
{
    /// <summary>
    /// One instance holds one HttpClient and one cached token, and both public methods share them.
    /// </summary>
    public class GeradorCIOTService_v3
    {
        private readonly HttpClient _httpClient;
        private readonly string _apiBaseUrl;
        private readonly string _apiKey;
        /// <summary>
        /// Null until the first call, and a null or empty value forces a token request whatever
        /// _tokenExpiracao says.
        /// </summary>
        private string _tokenAtual;
        /// <summary>
        /// Set only by GerarCIOT, to 59 minutes after a new token arrives, and it starts at
        /// DateTime.MinValue.
        /// </summary>
        private DateTime _tokenExpiracao;

        /// <summary>
        /// Base address of the CIOT API; a run may point it at another host.
        /// </summary>
        public static string UrlBaseApi { get; set; } = "https://ciot-api.example/api-ciot-prd/GeradorCIOT";

        public GeradorCIOTService_v3()
        {
            _httpClient = new HttpClient(new HttpClientHandler());

            // Read once here, so later changes to UrlBaseApi only affect instances created
            // afterwards.
            _apiBaseUrl = UrlBaseApi;
            _apiKey = ObterApiKey();
            
            _httpClient.Timeout = TimeSpan.FromSeconds(30);
            // This header lasts only until the first GerarCIOT or ValidarCIOT call, because both
            // clear all default headers.
            _httpClient.DefaultRequestHeaders.Add("Accept", "application/json");
        }

        /// <summary>
        /// XORs each UTF-8 byte with 42 and turns each result into one char, so the output has as
        /// many chars as the input has bytes; for example, a byte of 100 becomes 100 ^ 42 = 78.
        /// </summary>
        private string ObterApiKey()
        {
            var encriptada = Encoding.UTF8.GetBytes("API_KEY_PLACEHOLDER");
            byte chave = 42;
            var decriptada = new char[encriptada.Length];
            
            for (int i = 0; i < encriptada.Length; i++)
            {
                decriptada[i] = (char)(encriptada[i] ^ chave);
            }
            
            return new string(decriptada);
        }

        /// <summary>
        /// Returns the 'token' string from the JSON reply and leaves the cached fields alone,
        /// because the callers store the result themselves.
        /// </summary>
        private string AutenticarEObterToken()
        {
            try
            {
                // Primeiro faz POST /token com chave para obter JWT
                var tokenRequest = new HttpRequestMessage(HttpMethod.Post, $"{_apiBaseUrl}/token");
                tokenRequest.Headers.Add("chave", _apiKey);
                tokenRequest.Content = new StringContent("{}", Encoding.UTF8, "application/json");

                var tokenResponse = _httpClient.SendAsync(tokenRequest).Result;
                var tokenResponseBody = tokenResponse.Content.ReadAsStringAsync().Result;

                // A non-2xx status becomes an exception carrying the numeric code and the raw
                // body, for example 'HTTP 401: ...'.
                if (!tokenResponse.IsSuccessStatusCode)
                {
                    throw new Exception($"HTTP {(int)tokenResponse.StatusCode}: {tokenResponseBody}");
                }

                // Extrai o token JWT da resposta
                var tokenResponseObj = JsonDocument.Parse(tokenResponseBody).RootElement;
                // GetProperty throws if there is no top-level 'token'. A JSON null gives a null
                // token, which the callers' check treats as missing on the next call.
                var jwtToken = tokenResponseObj.GetProperty("token").GetString();

                return jwtToken;
            }
            catch (Exception ex)
            {
                // Every failure, including network and parse errors, is logged to the console and
                // rethrown with its original stack trace.
                Console.WriteLine($"ERRO: {ex.Message}");
                throw;
            }
        }

        /// <summary>
        /// Posts {"Documentacao": cpfCnpj} to {base}/gerar and returns the extracted CIOT. Any
        /// failure, including a non-2xx status, reaches the caller as an Exception whose message
        /// starts with 'Erro ao gerar CIOT: ' and whose InnerException is the original.
        /// </summary>
        public string GerarCIOT(string cpfCnpj)
        {
            string ciot = "";
            
            try
            {
                // Garante que temos um token válido
                if (string.IsNullOrEmpty(_tokenAtual) || DateTime.UtcNow >= _tokenExpiracao)
                {
                    _tokenAtual = AutenticarEObterToken();
                    // Expiry is counted from when the reply arrived, by the local UTC clock, so a
                    // token is reused for at most 59 minutes.
                    _tokenExpiracao = DateTime.UtcNow.AddMinutes(59);
                }

                // Limpa os headers padrão e adiciona apenas os necessários
                _httpClient.DefaultRequestHeaders.Clear();
                
                var content = new StringContent(
                    JsonSerializer.Serialize(new { Documentacao = cpfCnpj }),
                    Encoding.UTF8, 
                    "application/json");

                // Cria requisição usando JWT no header Authorization
                var request = new HttpRequestMessage(HttpMethod.Post, $"{_apiBaseUrl}/gerar");
                // The token goes on each request rather than on the default headers, so clearing
                // the defaults does not remove it.
                request.Headers.Add("Authorization", "Bearer " + _tokenAtual);
                request.Content = content;

                var response = _httpClient.SendAsync(request).Result;
                var responseBody = response.Content.ReadAsStringAsync().Result;

                if (response.IsSuccessStatusCode)
                {
                    // Tenta fazer parse do JSON para extrair o CIOT
                    var doc = JsonDocument.Parse(responseBody);
                    // A non-object root uses the body itself. An object with 'dados' is searched
                    // only for dados.ciot, an object with 'Dados' only for Dados.CIOT, and any
                    // other object uses the whole body. Names are matched case-sensitively.
                    string ciotExtraido = null;
                    
                    // Se a resposta não for um objeto, usa a resposta direta
                    if (doc.RootElement.ValueKind != JsonValueKind.Object)
                    {
                        // Trim only strips quote characters at the ends, so a JSON string reply
                        // "ABC" gives ABC and a numeric reply 123 stays 123.
                        ciotExtraido = responseBody.Trim('"');
                    }
                    // Tenta extrair do campo dados.ciot
                    else if (doc.RootElement.TryGetProperty("dados", out var dados))
                    {
                        // If 'dados' exists but has no 'ciot', the result stays null and 'Dados'
                        // is not checked. TryGetProperty throws if dados is not an object.
                        if (dados.TryGetProperty("ciot", out var ciotProp))
                        {
                            // GetString returns null for a JSON null and throws for numbers,
                            // objects and other non-string kinds.
                            ciotExtraido = ciotProp.GetString();
                        }
                    }
                    // Fallback: tenta extrair do campo Dados.CIOT
                    else if (doc.RootElement.TryGetProperty("Dados", out var dados2))
                    {
                        if (dados2.TryGetProperty("CIOT", out var ciotProp2))
                        {
                            ciotExtraido = ciotProp2.GetString();
                        }
                    }
                    // Se não encontrou em nenhum campo, usa a resposta direta
                    else
                    {
                        // For example, {"status":"ok"} reaches this branch, and the whole raw body
                        // is returned as the CIOT.
                        ciotExtraido = responseBody.Trim('"');
                    }
                    
                    // A null result, for example from {"dados":{}}, becomes this fixed message
                    // instead of an error.
                    ciot = ciotExtraido ?? "Não foi possível extrair o CIOT";
                }
                else
                {
                    Console.WriteLine($"❌ Erro: {response.StatusCode} - {responseBody}");
                    // Thrown inside the try block, so the catch wraps it and the caller sees 'Erro
                    // ao gerar CIOT: HTTP 500: ...'.
                    throw new Exception($"HTTP {(int)response.StatusCode}: {responseBody}");
                }
                
                return ciot;
            }
            catch (Exception ex)
            {
                throw new Exception("Erro ao gerar CIOT: " + ex.Message, ex);
            }
        }

        /// <summary>
        /// Follows the same token, request and extraction steps as GerarCIOT, but against
        /// {base}/validar. A non-2xx status is only logged, and a refreshed token leaves
        /// _tokenExpiracao unchanged.
        /// </summary>
        public string ValidarCIOT(string cnpj)
        {
            string ciot = "";
            
            try
            {
                // Garante que temos um token válido
                if (string.IsNullOrEmpty(_tokenAtual) || DateTime.UtcNow >= _tokenExpiracao)
                {
                    _tokenAtual = AutenticarEObterToken();
                }

                // Limpa os headers padrão e adiciona apenas os necessários
                _httpClient.DefaultRequestHeaders.Clear();
                
                var content = new StringContent(
                    JsonSerializer.Serialize(new { Documentacao = cnpj }),
                    Encoding.UTF8, 
                    "application/json");

                // Cria requisição usando JWT no header Authorization
                var request = new HttpRequestMessage(HttpMethod.Post, $"{_apiBaseUrl}/validar");
                request.Headers.Add("Authorization", "Bearer " + _tokenAtual);
                request.Content = content;

                var response = _httpClient.SendAsync(request).Result;
                var responseBody = response.Content.ReadAsStringAsync().Result;

                if (response.IsSuccessStatusCode)
                {
                    // Tenta fazer parse do JSON para extrair o CIOT
                    var doc = JsonDocument.Parse(responseBody);
                    string ciotExtraido = null;
                    
                    // Se a resposta não for um objeto, usa a resposta direta
                    if (doc.RootElement.ValueKind != JsonValueKind.Object)
                    {
                        ciotExtraido = responseBody.Trim('"');
                    }
                    // Tenta extrair do campo dados.ciot
                    else if (doc.RootElement.TryGetProperty("dados", out var dados))
                    {
                        if (dados.TryGetProperty("ciot", out var ciotProp))
                        {
                            ciotExtraido = ciotProp.GetString();
                        }
                    }
                    // Fallback: tenta extrair do campo Dados.CIOT
                    else if (doc.RootElement.TryGetProperty("Dados", out var dados2))
                    {
                        if (dados2.TryGetProperty("CIOT", out var ciotProp2))
                        {
                            ciotExtraido = ciotProp2.GetString();
                        }
                    }
                    // Se não encontrou em nenhum campo, usa a resposta direta
                    else
                    {
                        ciotExtraido = responseBody.Trim('"');
                    }
                    
                    ciot = ciotExtraido ?? "Não foi possível extrair o CIOT";
                }
                else
                {
                    Console.WriteLine($"❌ Erro: {response.StatusCode} - {responseBody}");
                }
                
                // Returns the initial empty string when the status was not a success. A successful
                // body of just two quote characters also gives an empty string.
                return ciot;
            }
            catch (Exception ex)
            {
                // Token, network and JSON errors are wrapped here with the same prefix that
                // GerarCIOT uses.
                throw new Exception("Erro ao gerar CIOT: " + ex.Message, ex);
            }
        }
    }

    // Classes auxiliares para deserialização
    public class TokenResponseDto
    {
        /// <summary>
        /// The lower-case name matches the 'token' key that AutenticarEObterToken reads from the
        /// reply.
        /// </summary>
        public string token { get; set; }
    }

    public class ApiResponse
    {
        public bool Sucesso { get; set; }
        public string Mensagem { get; set; }
        /// <summary>
        /// Holds the payload as a raw JSON element rather than mapping it to a fixed type.
        /// </summary>
        public JsonElement Dados { get; set; }
        public System.Collections.Generic.List<string> Erros { get; set; }
    }
}
