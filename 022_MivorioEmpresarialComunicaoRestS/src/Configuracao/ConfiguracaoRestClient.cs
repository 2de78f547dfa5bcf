using System;
using System.Collections.Generic;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.Empresarial.ComunicaoRestSharp.Configuracao
{
    /// <summary>
    /// Classe de configuração para o cliente REST com suporte a credenciais personalizadas
    /// </summary>
    public class ConfiguracaoRestClient
    {
        /// <summary>
        /// Construtor da classe de configuração
        /// </summary>
        /// <param name="urlBase">URL base para as requisições</param>
        public ConfiguracaoRestClient(string urlBase)
        {
            // Whitespace-only values such as "  " are rejected along with null and empty.
            if (string.IsNullOrWhiteSpace(urlBase))
                throw new ArgumentException("URL base não pode ser nula ou vazia", nameof(urlBase));
            
            UrlBase = urlBase;
            // Collections start empty rather than null, so callers can add to them at once.
            // UserAgent, TokenBearer and Timeout stay null, which means "not set".
            HeadersPersonalizados = new Dictionary<string, string>();
            ContentType = "application/json";
            IgnorarCertificadoSsl = false;
            CertificadosDigitais = new X509CertificateCollection();
        }

        /// <summary>
        /// URL base para todas as requisições
        /// </summary>
        public string UrlBase { get; set; }

        /// <summary>
        /// Headers personalizados que serão adicionados a todas as requisições
        /// </summary>
        public Dictionary<string, string> HeadersPersonalizados { get; set; }

        /// <summary>
        /// Content Type padrão para as requisições (padrão: application/json)
        /// </summary>
        public string ContentType { get; set; }

        /// <summary>
        /// User Agent para as requisições
        /// </summary>
        public string? UserAgent { get; set; }

        /// <summary>
        /// Certificados digitais para validação SSL/TLS
        /// </summary>
        public X509CertificateCollection? CertificadosDigitais { get; set; }

        /// <summary>
        /// Se deve ignorar validação de certificados SSL (padrão: false)
        /// </summary>
        public bool IgnorarCertificadoSsl { get; set; }

        /// <summary>
        /// Token de autenticação Bearer
        /// </summary>
        public string? TokenBearer { get; set; }

        /// <summary>
        /// Timeout para as requisições
        /// </summary>
        public TimeSpan? Timeout { get; set; }

        /// <summary>
        /// Adiciona um header personalizado
        /// </summary>
        /// <param name="nome">Nome do header</param>
        /// <param name="valor">Valor do header</param>
        /// <returns>Instância atual da configuração para encadeamento</returns>
        public ConfiguracaoRestClient AdicionarHeader(string nome, string valor)
        {
            if (string.IsNullOrWhiteSpace(nome))
                throw new ArgumentException("Nome do header não pode ser nulo ou vazio", nameof(nome));
            
            // The indexer overwrites an existing entry instead of throwing as Add would. Only the
            // name is checked, so the value may be null or empty. The default comparer is
            // case-sensitive, so "X-API-Key" and "x-api-key" are kept as two separate entries.
            HeadersPersonalizados[nome] = valor;
            return this;
        }

        /// <summary>
        /// Define o Content Type para as requisições
        /// </summary>
        /// <param name="contentType">Novo content type</param>
        /// <returns>Instância atual da configuração para encadeamento</returns>
        public ConfiguracaoRestClient DefinirContentType(string contentType)
        {
            // No check is done here, so null or empty replaces the application/json default.
            ContentType = contentType;
            return this;
        }

        /// <summary>
        /// Define o User Agent para as requisições
        /// </summary>
        /// <param name="userAgent">User Agent</param>
        /// <returns>Instância atual da configuração para encadeamento</returns>
        public ConfiguracaoRestClient DefinirUserAgent(string? userAgent)
        {
            UserAgent = userAgent;
            return this;
        }

        /// <summary>
        /// Adiciona um certificado digital para validação SSL/TLS
        /// </summary>
        /// <param name="certificado">Certificado digital</param>
        /// <returns>Instância atual da configuração para encadeamento</returns>
        public ConfiguracaoRestClient AdicionarCertificadoDigital(X509Certificate2 certificado)
        {
            if (certificado == null)
                throw new ArgumentException("Certificado não pode ser nulo", nameof(certificado));
            
            // The null-forgiving operator relies on the collection created in the constructor. If
            // the public setter was later used to set it to null, this line throws
            // NullReferenceException.
            CertificadosDigitais!.Add(certificado);
            return this;
        }

        /// <summary>
        /// Define a autenticação Bearer Token
        /// </summary>
        /// <param name="token">Token de autenticação</param>
        /// <returns>Instância atual da configuração para encadeamento</returns>
        public ConfiguracaoRestClient DefinirAutenticacaoBearer(string token)
        {
            // Whitespace-only tokens are rejected, so TokenBearer is either null or holds a
            // non-blank value.
            if (string.IsNullOrWhiteSpace(token))
                throw new ArgumentException("Token não pode ser nulo ou vazio", nameof(token));
            
            TokenBearer = token;
            return this;
        }

        /// <summary>
        /// Define o timeout para as requisições
        /// </summary>
        /// <param name="timeout">Timeout das requisições</param>
        /// <returns>Instância atual da configuração para encadeamento</returns>
        public ConfiguracaoRestClient DefinirTimeout(TimeSpan timeout)
        {
            // Any TimeSpan is accepted, including zero or negative values.
            Timeout = timeout;
            return this;
        }

        /// <summary>
        /// Define se deve ignorar validação de certificados SSL
        /// </summary>
        /// <param name="ignorar">True para ignorar validação SSL</param>
        /// <returns>Instância atual da configuração para encadeamento</returns>
        public ConfiguracaoRestClient IgnorarCertificadosSsl(bool ignorar = true)
        {
            // The parameter defaults to true, so a call with no argument turns certificate
            // validation off.
            IgnorarCertificadoSsl = ignorar;
            return this;
        }
    }
}
