using Mivorio.LeitorArquivo.Atributos;
using Mivorio.LeitorArquivo.Enumeradores;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Text.RegularExpressions;

namespace Mivorio.LeitorArquivo
{
    /// <summary>
    /// Reads the lines of a fixed-width file into records whose properties carry the Dado*
    /// attributes (DadoTexto, DadoNumerico, DadoData, DadoDecimal).
    /// </summary>
    public abstract class LeitorBase
    {
        private const int TamanhoLinhaCnab240 = 240;
        private const int PosicaoTipoRegistroCnab240 = 7;

        protected IList<string> Linhas { get; }

        /// <summary>
        /// The file's content, one record a line.
        /// </summary>
        protected LeitorBase(string linhasArquivo)
        {
            Linhas = SepararLinhas(linhasArquivo ?? string.Empty);
        }

        /// <summary>
        /// The file at caminhoArquivo, read in the given encoding.
        /// </summary>
        protected LeitorBase(string caminhoArquivo, Encoding encoding)
        {
            Linhas = SepararLinhas(File.ReadAllText(caminhoArquivo, encoding));
        }

        /// <summary>
        /// One T for each line picked by the identifier; a null or empty identifier takes every
        /// line.
        /// </summary>
        protected IEnumerable<T> LerDados<T>(string identificador, TipoIdentificacao tipoIdentificacao) where T : new() =>
            Linhas.Where(linha => Identifica(linha, identificador, tipoIdentificacao)).Select(Preencher<T>);

        /// <summary>
        /// One T for each line the pattern matches.
        /// </summary>
        protected IEnumerable<T> LerDados<T>(Regex padraoIdentificacao) where T : new() =>
            Linhas.Where(linha => padraoIdentificacao.IsMatch(linha)).Select(Preencher<T>);

        private static bool Identifica(string linha, string identificador, TipoIdentificacao tipoIdentificacao)
        {
            if (string.IsNullOrEmpty(identificador))
                return true;

            var posicao = tipoIdentificacao == TipoIdentificacao.Tipo && linha.Length == TamanhoLinhaCnab240
                ? PosicaoTipoRegistroCnab240
                : 0;

            return linha.Length >= posicao + identificador.Length
                && string.CompareOrdinal(linha, posicao, identificador, 0, identificador.Length) == 0;
        }

        private static T Preencher<T>(string linha) where T : new()
        {
            var registro = new T();

            foreach (var propriedade in typeof(T).GetProperties(BindingFlags.Public | BindingFlags.Instance))
            {
                var dado = propriedade.GetCustomAttribute<DadoBase>();
                if (dado == null || !propriedade.CanWrite)
                    continue;

                propriedade.SetValue(registro, dado.Converter(dado.Extrair(linha), propriedade.PropertyType));
            }

            return registro;
        }

        private static IList<string> SepararLinhas(string conteudo) =>
            conteudo.Split(new[] { "\r\n", "\n", "\r" }, StringSplitOptions.None)
                .Where(linha => linha.Length > 0)
                .ToList();
    }
}
