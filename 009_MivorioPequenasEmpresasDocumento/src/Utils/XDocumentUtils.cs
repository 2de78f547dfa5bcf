using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Serialization;
using System.Xml.XPath;

namespace Mivorio.PequenasEmpresas.Utils
{
    /// <summary>
    /// Leitura das respostas XML dos web services: XPath por nome local (sem depender do namespace)
    /// e valor do primeiro nó encontrado.
    /// </summary>
    public static class XDocumentUtils
    {
        /// <summary>
        /// XPath que acha o elemento pelo nome local, com ou sem namespace, no nó em que é avaliado ou
        /// abaixo dele (num documento, em qualquer nível; os parâmetros são aceitos pelos chamadores e
        /// dão o mesmo XPath).
        /// </summary>
        public static string ToXPathElement(this string elemento, bool nomeUnicoTag = true, bool useNamedSpaceFromXDocument = true, bool namespaceAttribute = false)
            => "descendant-or-self::*[local-name()='" + elemento + "']";

        public static XDocument ToXDocument(this object xml)
        {
            if (xml is XDocument document) return document;
            if (xml is XmlNode node) return XDocument.Parse(node.OuterXml);
            return XDocument.Parse(xml.ToString());
        }

        /// <summary>
        /// Valor do primeiro nó do XPath, passado por formatar quando houver. Sem o nó, lança se
        /// obrigatorio, senão devolve texto vazio.
        /// </summary>
        public static string GetNodeValue(this XNode node, string xpath, Func<string, string> formatar = null, bool obrigatorio = true)
        {
            var element = node.XPathSelectElement(xpath);
            if (element == null)
            {
                if (obrigatorio)
                    throw new InvalidOperationException("Elemento não encontrado: " + xpath);
                return string.Empty;
            }
            return formatar == null ? element.Value : formatar(element.Value);
        }

        /// <summary>Valor do primeiro nó do XPath (passado por formatar), ou null se não houver.</summary>
        public static string GetNodeValueNullable(this XNode node, string xpath, Func<string, string> formatar = null)
        {
            var element = node.XPathSelectElement(xpath);
            if (element == null) return null;
            return formatar == null ? element.Value : formatar(element.Value);
        }
    }

    public static class StringExtensions
    {
        /// <summary>Somente os dígitos do valor (decimais com duas casas), com zeros à esquerda até tamanho.</summary>
        public static string GetNumber(this object valor, int tamanho = 0)
        {
            var texto = valor is decimal d ? d.ToString("0.00", CultureInfo.InvariantCulture) : Convert.ToString(valor, CultureInfo.InvariantCulture) ?? "";
            var digitos = new string(texto.Where(char.IsDigit).ToArray());
            return tamanho > 0 ? digitos.PadLeft(tamanho, '0') : digitos;
        }

        public static int GetInteger(this string valor) => int.Parse(valor.GetNumber(), CultureInfo.InvariantCulture);

        /// <summary>O valor numérico do membro do enum.</summary>
        public static int GetInteger(this Enum valor) => Convert.ToInt32(valor, CultureInfo.InvariantCulture);

        /// <summary>O texto repetido vezes vezes.</summary>
        public static string StringRepeat(this string texto, int vezes) => string.Concat(Enumerable.Repeat(texto, vezes));

        public static string SetZerosEsquerda(this object valor, int tamanho)
            => Convert.ToString(valor, CultureInfo.InvariantCulture).PadLeft(tamanho, '0');

        public static T Deserializar<T>(this string xml) => XmlUtils.Deserializar<T>(xml);

        public static string Serializar(this object objeto) => XmlUtils.Serializar(objeto);

        /// <summary>Assinatura do objeto serializado, sobre o elemento de Id dado, como o tipo de layout T.</summary>
        public static T GetSignature<T>(this object objeto, string id, System.Security.Cryptography.X509Certificates.X509Certificate2 certificado)
            => XmlUtils.GetSignature<T>(objeto, id, certificado);

        /// <summary>Assinatura do objeto serializado, sobre o elemento de Id dado.</summary>
        public static XmlElement GetSignature(this object objeto, string id, System.Security.Cryptography.X509Certificates.X509Certificate2 certificado)
            => XmlUtils.GetSignature(objeto, id, certificado);

        public static XmlDocument GetXmlDocument(this string xml) => XmlUtils.GetXmlDocument(xml);

        public static T GetEnumMemberWithMember<T>(this object valor) => ReflectionUtils.GetEnumMemberWithMember<T>(valor);

        /// <summary>Desfaz as entidades (&amp;lt; &amp;gt; ...) de um XML que veio como texto.</summary>
        public static string DecodeToXml(this string texto) => System.Net.WebUtility.HtmlDecode(texto);

        public static string RemoveAccents(this string texto)
        {
            if (texto == null) return null;
            var semAcento = texto.Normalize(NormalizationForm.FormD).Where(c => CharUnicodeInfo.GetUnicodeCategory(c) != UnicodeCategory.NonSpacingMark);
            return new string(semAcento.ToArray()).Normalize(NormalizationForm.FormC);
        }

        public static long GetLong(this string valor) => long.Parse(valor.GetNumber(), CultureInfo.InvariantCulture);

        public static decimal ToDecimal(this object valor) => Convert.ToDecimal(valor, CultureInfo.InvariantCulture);

        /// <summary>Primeira letra maiúscula e as demais minúsculas.</summary>
        public static string Capitalize(this string texto)
            => string.IsNullOrEmpty(texto) ? texto : char.ToUpperInvariant(texto[0]) + texto.Substring(1).ToLowerInvariant();

        /// <summary>O texto cortado em tamanho caracteres.</summary>
        public static string Truncate(this string texto, int tamanho)
            => texto == null || texto.Length <= tamanho ? texto : texto.Substring(0, tamanho);

        /// <summary>Tira os namespaces (e os prefixos) de todos os elementos e atributos do XML.</summary>
        public static string RemoveAllNamespaces(this string xml)
        {
            var document = XDocument.Parse(xml);
            foreach (var element in document.Descendants())
            {
                element.Name = element.Name.LocalName;
                var atributos = element.Attributes().Where(a => !a.IsNamespaceDeclaration).Select(a => new XAttribute(a.Name.LocalName, a.Value)).ToList();
                element.ReplaceAttributes(atributos);
            }
            return document.Root.ToString(SaveOptions.DisableFormatting);
        }
    }

    public static class ReflectionUtils
    {
        /// <summary>
        /// Membro do enum de layout cujo nome XML (XmlEnum), nome ou valor é o dado.
        /// </summary>
        public static T GetEnumMemberWithMember<T>(object valor)
        {
            var texto = Convert.ToString(valor, CultureInfo.InvariantCulture);
            foreach (var field in typeof(T).GetFields(BindingFlags.Public | BindingFlags.Static))
            {
                var xmlEnum = field.GetCustomAttribute<XmlEnumAttribute>();
                if ((xmlEnum != null && xmlEnum.Name == texto) || field.Name == texto)
                    return (T)field.GetValue(null);
            }
            foreach (var field in typeof(T).GetFields(BindingFlags.Public | BindingFlags.Static))
                if (Convert.ToInt64(field.GetValue(null), CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture) == texto)
                    return (T)field.GetValue(null);
            throw new ArgumentException($"Valor '{texto}' não existe em {typeof(T).Name}");
        }

        /// <summary>
        /// Tipos que não têm propriedades a percorrer: primitivos, enums, texto, datas, decimais, nós
        /// XML e object (o membro de escolha Item, que guarda um valor simples).
        /// </summary>
        public static bool IsPrimaryType(Type tipo)
        {
            tipo = Nullable.GetUnderlyingType(tipo) ?? tipo;
            return tipo.IsPrimitive || tipo.IsEnum || tipo == typeof(string) || tipo == typeof(decimal) || tipo == typeof(DateTime) || tipo == typeof(object) || typeof(XmlNode).IsAssignableFrom(tipo);
        }
    }

    public static class ThreadUtils
    {
        /// <summary>Espera milissegundos e então executa a função.</summary>
        public static T WaitAndExecute<T>(Func<T> funcao, int milissegundos)
        {
            if (milissegundos > 0) Thread.Sleep(milissegundos);
            return funcao();
        }
    }

    public static class ConvertUtils
    {
        public static Stream StringToStream(string texto) => new MemoryStream(Encoding.UTF8.GetBytes(texto));

        public static string StringToBase64String(string texto) => Convert.ToBase64String(Encoding.UTF8.GetBytes(texto));
    }

    public static class CriptografiaMD5
    {
        /// <summary>Hash MD5 do texto em hexadecimal minúsculo.</summary>
        public static string Criptografar(string texto)
        {
            using (var md5 = MD5.Create())
                return string.Concat(md5.ComputeHash(Encoding.UTF8.GetBytes(texto)).Select(b => b.ToString("x2")));
        }
    }
}
