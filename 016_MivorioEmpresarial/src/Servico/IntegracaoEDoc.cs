using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Net.Http;
using System.Text;
using System.Threading.Tasks;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using Mivorio.Empresarial.Servico.DocumentosEdoc;
using Newtonsoft.Json;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// The e-Doc document portal: its categories, the reports a user publishes there, and the invoices' files (XML, DANFE,
    /// slip) filed for the customer. The portal is reached at the address the settings hold (TBL_CONFIGURACOES_EDOC_RELATORIOS
    /// for reports, TBL_CONFIGURACOES_EDOC_CLIENTES for invoices, by branch) under the user's access key
    /// (TBL_USUARIOS.DS_CHAVE_ACESSO_WS_EDOC): GET api/v1/{key}/categorias, POST api/v1/{key}/clientes (answering the new
    /// customer's id) and POST api/v1/{key}/documentos (multipart: the document's data as JSON in "documento", the file in
    /// "arquivo").
    /// </summary>
    public class IntegracaoEDoc
    {
        private static readonly HttpClient Http = new HttpClient();
        private readonly string _conexao = ConfiguracaoConexao.ObterStringConexao(ConfiguracaoConexao.ObterConfiguracao());
        private readonly int _codigoFilial;
        private readonly int _codigoUsuario;
        private readonly int _codigoCliente;

        public IntegracaoEDoc()
        {
        }

        /// <summary>For publishing the reports of the branch's user, filed for the customer the screen holds (blank for none).</summary>
        public IntegracaoEDoc(int codigoFilial, int codigoUsuario, string codigoCliente)
        {
            _codigoFilial = codigoFilial;
            _codigoUsuario = codigoUsuario;
            int.TryParse((codigoCliente ?? "").Trim(), out _codigoCliente);
        }

        /// <summary>The categories the address (…/api/v1/{key}/categorias) answers; none when it answers no success.</summary>
        public List<Categoria> BuscarCategorias(string url)
        {
            using (var resposta = Http.GetAsync(url).GetAwaiter().GetResult())
            {
                if (!resposta.IsSuccessStatusCode)
                    return new List<Categoria>();
                var json = resposta.Content.ReadAsStringAsync().GetAwaiter().GetResult();
                return JsonConvert.DeserializeObject<List<Categoria>>(json) ?? new List<Categoria>();
            }
        }

        /// <summary>The categories suggested for each module's reports (the branch's row of TBL_CONFIGURACOES_EDOC_RELATORIOS, else the shared one); null when none.</summary>
        public CategoriasSugeridasEDoc BuscarCategoriaPadrao(int codigoFilial)
        {
            const string colunas = "SELECT DS_SUGESTAO_CATEGORIA_FATURAMENTO AS categoriaFaturamento, DS_SUGESTAO_CATEGORIA_FINANCEIRO AS categoriaFinanceiro, " +
                                   "DS_SUGESTAO_CATEGORIA_ESTOQUE AS categoriaEstoque, DS_SUGESTAO_CATEGORIA_COMPRAS AS categoriaCompras, " +
                                   "DS_SUGESTAO_CATEGORIA_CONTABILIDADE AS categoriaContabilidade, DS_SUGESTAO_CATEGORIA_NFE AS categoriaNFe FROM DBO.TBL_CONFIGURACOES_EDOC_RELATORIOS ";
            return LeitorRegistros.Ler<CategoriasSugeridasEDoc>(_conexao, colunas + "WHERE CD_FILIAL = @filial", new SqlParameter("@filial", codigoFilial)).FirstOrDefault()
                   ?? LeitorRegistros.Ler<CategoriasSugeridasEDoc>(_conexao, colunas + "WHERE CD_FILIAL IS NULL").FirstOrDefault();
        }

        /// <summary>The stream's content from its current position.</summary>
        public byte[] ReadAllBytes(Stream arquivo)
        {
            using (var memoria = new MemoryStream())
            {
                arquivo.CopyTo(memoria);
                return memoria.ToArray();
            }
        }

        /// <summary>
        /// Publishes the report file under the document's data, at the address of the branch's report settings and with the
        /// user's key given to the constructor; true once published. An answer other than success throws HttpRequestException
        /// with the portal's message (the screen shows it).
        /// </summary>
        public async Task<bool> EnviarDocumentoEDocAsync(Doc documento, string nomeArquivo, byte[] conteudo)
        {
            var url = Escalar("SELECT DS_URL FROM DBO.TBL_CONFIGURACOES_EDOC_RELATORIOS WHERE CD_FILIAL = @filial", new SqlParameter("@filial", _codigoFilial))
                      ?? Escalar("SELECT DS_URL FROM DBO.TBL_CONFIGURACOES_EDOC_RELATORIOS WHERE CD_FILIAL IS NULL");
            var chave = ChaveUsuario(_codigoUsuario);
            if (string.IsNullOrWhiteSpace(url) || string.IsNullOrWhiteSpace(chave))
                throw new HttpRequestException("Informações para envio EDoc não configuradas!");
            if (_codigoCliente > 0 && documento.CodigoCliente == null)
                documento.CodigoCliente = Escalar("SELECT ID_CLIENTE_EDOC FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = @entidade", new SqlParameter("@entidade", _codigoCliente));
            await Publicar(url, chave, documento, nomeArquivo, conteudo).ConfigureAwait(false);
            return true;
        }

        /// <summary>The branch's invoice settings with the user's key; null when the branch has none.</summary>
        public DadosIntegracaoEdoc BuscarDadosIntegracao(int codigoFilial, int codigoUsuario)
        {
            var dados = LeitorRegistros.Ler<DadosIntegracaoEdoc>(_conexao,
                "SELECT DS_URL AS Url, X_ENVIAR_AUTOMATICAMENTE AS integrarAutomaticamente, DS_BOLETO AS CategoriaBoleto, DS_DANFE AS CategoriaDanfe, DS_XML AS CategoriaXml " +
                "FROM DBO.TBL_CONFIGURACOES_EDOC_CLIENTES WHERE CD_FILIAL = @filial ORDER BY CD_ID",
                new SqlParameter("@filial", codigoFilial)).FirstOrDefault();
            if (dados != null)
                dados.ChaveAcesso = ChaveUsuario(codigoUsuario);
            return dados;
        }

        /// <summary>Whether the branch has an e-Doc address for its invoices and the user an access key.</summary>
        public bool ValidarUrlIntegracao(int codigoFilial, int codigoUsuario)
        {
            var dados = BuscarDadosIntegracao(codigoFilial, codigoUsuario);
            return dados != null && !string.IsNullOrWhiteSpace(dados.Url) && !string.IsNullOrWhiteSpace(dados.ChaveAcesso);
        }

        /// <summary>
        /// The customer's id on e-Doc (TBL_ENTIDADES.ID_CLIENTE_EDOC); a customer without one is registered there with its name,
        /// tax number and e-mail, and the id the portal answers is kept; "" when it can't be registered.
        /// </summary>
        public string ValidarClienteEdoc(int codigoCliente, DadosIntegracaoEdoc dadosIntegracao)
        {
            var id = Escalar("SELECT ID_CLIENTE_EDOC FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = @entidade", new SqlParameter("@entidade", codigoCliente));
            if (!string.IsNullOrWhiteSpace(id))
                return id.Trim();
            if (dadosIntegracao == null || string.IsNullOrWhiteSpace(dadosIntegracao.Url) || string.IsNullOrWhiteSpace(dadosIntegracao.ChaveAcesso))
                return "";

            var cliente = LeitorRegistros.Ler<ClienteEdoc>(_conexao,
                "SELECT DS_NOME AS Nome, NR_CPFCNPJSEM_FORMATACAO AS InscricaoFederal, DS_EMAIL AS Email FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = @entidade",
                new SqlParameter("@entidade", codigoCliente)).FirstOrDefault();
            if (cliente == null || string.IsNullOrWhiteSpace(cliente.InscricaoFederal))
                return "";
            cliente.TipoRegistro = dadosIntegracao.cd_TipoRegistroEntidade;

            using (var corpo = new StringContent(JsonConvert.SerializeObject(cliente), Encoding.UTF8, "application/json"))
            using (var resposta = Http.PostAsync(Endereco(dadosIntegracao.Url, dadosIntegracao.ChaveAcesso, "clientes"), corpo).GetAwaiter().GetResult())
            {
                if (!resposta.IsSuccessStatusCode)
                    return "";
                var retorno = JsonConvert.DeserializeObject<RetornoCliente>(resposta.Content.ReadAsStringAsync().GetAwaiter().GetResult());
                if (string.IsNullOrWhiteSpace(retorno?.Id))
                    return "";
                using (var conexao = new SqlConnection(_conexao))
                using (var comando = new SqlCommand("UPDATE DBO.TBL_ENTIDADES SET ID_CLIENTE_EDOC = @id WHERE CD_ENTIDADE = @entidade", conexao))
                {
                    comando.Parameters.AddWithValue("@id", retorno.Id);
                    comando.Parameters.AddWithValue("@entidade", codigoCliente);
                    conexao.Open();
                    comando.ExecuteNonQuery();
                }
                return retorno.Id;
            }
        }

        /// <summary>
        /// Files the invoice's documents the screen generated (AnexosEdoc beside the program: xml{note}_{branch}.xml,
        /// Danfe{note}_{branch}.pdf, Boleto{note}_{branch}.pdf) for the customer under the branch's categories, shared with the
        /// user, with the note's number, issue and due dates and value as attributes. Each problem comes back as a line
        /// "Nota {note} | ..." (the screens mark the note as sent only when no line names it).
        /// </summary>
        public StringBuilder PrepararArquivosEnvio(DadosIntegracaoEdoc dadosIntegracao, string codigoClienteEdoc, int codigoLancamento, int codigoFilial,
            int codigoCliente, UsuarioEdoc usuario, string dataEmissao = "", List<string> datasVencimento = null, string numeroDocumento = "", string valorNota = "")
        {
            var mensagens = new StringBuilder();
            if (dadosIntegracao == null || string.IsNullOrWhiteSpace(dadosIntegracao.Url) || string.IsNullOrWhiteSpace(dadosIntegracao.ChaveAcesso))
            {
                mensagens.AppendLine($"Nota {codigoLancamento} | Dados de integração do EDoc não configurados.");
                return mensagens;
            }

            var pasta = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AnexosEdoc");
            var arquivos = new[]
            {
                (Arquivo: Path.Combine(pasta, $"xml{codigoLancamento}_{codigoFilial}.xml"), Categoria: dadosIntegracao.CategoriaXml, Titulo: "XML"),
                (Arquivo: Path.Combine(pasta, $"Danfe{codigoLancamento}_{codigoFilial}.pdf"), Categoria: dadosIntegracao.CategoriaDanfe, Titulo: "DANFE"),
                (Arquivo: Path.Combine(pasta, $"Boleto{codigoLancamento}_{codigoFilial}.pdf"), Categoria: dadosIntegracao.CategoriaBoleto, Titulo: "Boleto")
            };

            foreach (var arquivo in arquivos.Where(a => File.Exists(a.Arquivo)))
            {
                if (string.IsNullOrWhiteSpace(arquivo.Categoria))
                {
                    mensagens.AppendLine($"Nota {codigoLancamento} | Categoria do {arquivo.Titulo} não configurada.");
                    continue;
                }
                var documento = new Doc
                {
                    CodigoCategoria = arquivo.Categoria,
                    Titulo = $"{arquivo.Titulo} {numeroDocumento}".Trim(),
                    CodigoCliente = codigoClienteEdoc,
                    Usuario = usuario,
                    Atributo = new Atributos
                    {
                        DataPublicacao = DataIso(dataEmissao),
                        DataVencimento = datasVencimento == null || datasVencimento.Count == 0 ? null : string.Join(";", datasVencimento.Select(DataIso)),
                        Valor = string.IsNullOrWhiteSpace(valorNota) ? null : valorNota,
                        NumeroDocumento = string.IsNullOrWhiteSpace(numeroDocumento) ? null : numeroDocumento
                    }
                };
                try
                {
                    Publicar(dadosIntegracao.Url, dadosIntegracao.ChaveAcesso, documento, Path.GetFileName(arquivo.Arquivo), File.ReadAllBytes(arquivo.Arquivo)).GetAwaiter().GetResult();
                }
                catch (Exception ex)
                {
                    mensagens.AppendLine($"Nota {codigoLancamento} | {arquivo.Titulo}: {ex.Message}");
                }
            }
            return mensagens;
        }

        private static async Task Publicar(string url, string chave, Doc documento, string nomeArquivo, byte[] conteudo)
        {
            using (var corpo = new MultipartFormDataContent())
            {
                corpo.Add(new StringContent(JsonConvert.SerializeObject(documento), Encoding.UTF8, "application/json"), "documento");
                corpo.Add(new ByteArrayContent(conteudo ?? new byte[0]), "arquivo", nomeArquivo ?? "documento");
                using (var resposta = await Http.PostAsync(Endereco(url, chave, "documentos"), corpo).ConfigureAwait(false))
                {
                    if (!resposta.IsSuccessStatusCode)
                    {
                        var texto = await resposta.Content.ReadAsStringAsync().ConfigureAwait(false);
                        throw new HttpRequestException(string.IsNullOrWhiteSpace(texto) ? $"EDoc respondeu {(int)resposta.StatusCode} ({resposta.ReasonPhrase})." : texto);
                    }
                }
            }
        }

        private static string Endereco(string url, string chave, string recurso)
        {
            return $"{url.TrimEnd('/')}/api/v1/{chave.Trim()}/{recurso}";
        }

        private static string DataIso(string data)
        {
            return DateTime.TryParse(data, out var valor) ? valor.ToString("yyyy-MM-dd") : null;
        }

        private string ChaveUsuario(int codigoUsuario)
        {
            return Escalar("SELECT DS_CHAVE_ACESSO_WS_EDOC FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = @usuario", new SqlParameter("@usuario", codigoUsuario));
        }

        private string Escalar(string sql, params SqlParameter[] parametros)
        {
            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand(sql, conexao))
            {
                comando.Parameters.AddRange(parametros);
                conexao.Open();
                var valor = comando.ExecuteScalar();
                return valor == null || valor == DBNull.Value || string.IsNullOrWhiteSpace(valor.ToString()) ? null : valor.ToString();
            }
        }

        private sealed class ClienteEdoc
        {
            [JsonProperty("nome")] public string Nome { get; set; }
            [JsonProperty("inscricaoFederal")] public string InscricaoFederal { get; set; }
            [JsonProperty("email")] public string Email { get; set; }
            [JsonProperty("tipoRegistro")] public int TipoRegistro { get; set; }
        }

        private sealed class RetornoCliente
        {
            [JsonProperty("id")] public string Id { get; set; }
        }
    }
}
