/*
 * Reads registered entities with hand-written SQL whose column aliases match the entity classes'
 * property names, so the results map straight onto them. Each method opens its own BancoContexto
 * and disposes it before returning, so no connection or state outlives a call and the methods can
 * be called in any order. Delivery addresses are read as separate parts and joined into one line
 * in memory.
 */
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Entidades;

namespace Mivorio.Empresarial.Repositorio.Cadastros
{
    /// <summary>The registered entities (TBL_ENTIDADES), their cities, delivery addresses and classifications.</summary>
    public partial class EntidadeRepositorio
    {
        /// <summary>
        /// Shared select list for the Entidade queries here and in ObterEntidadeFuncionario; each
        /// alias must equal a property name, or that property stays unset.
        /// </summary>
        private const string ColunasEntidade =
            "CD_ENTIDADE AS Codigo, DS_NOME AS Nome, NR_CPFCNPJ AS NumeroCPFCNPJ, NR_CPFCNPJSEM_FORMATACAO AS NumeroCPFCNPJSemFormatacao, " +
            "DS_ENDERECO AS Endereco, NR_ENDERECO AS NumeroEndereco, DS_COMPLEMENTO AS DescricaoComplemento, DS_BAIRRO AS Bairro, DS_CEP AS CEP, " +
            "DS_TELEFONE AS Telefone, CD_CIDADE AS CodigoCidade, CD_CLASSIFICACAO AS CodigoClassificacao";

        /// <summary>
        /// Row shape of TBL_ENTIDADES_ENDERECO_ENTREGA, kept private because callers only receive
        /// the joined text; Numero is nullable so a row without a number can still map.
        /// </summary>
        private sealed class Endereco
        {
            public int Item { get; set; }
            public string Logradouro { get; set; }
            public int? Numero { get; set; }
            public string Complemento { get; set; }
            public string Bairro { get; set; }
        }

        public EntidadeRepositorio()
        {
        }

        public EntidadeRepositorio(IRepositorioBase repositorio)
        {
        }

        /// <summary>The entity with the code, or null.</summary>
        public Entidade ObterEntidade(int codigoEntidade)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<Entidade>($"SELECT {ColunasEntidade} FROM TBL_ENTIDADES WHERE CD_ENTIDADE = @codigo",
                    new DataParameter("codigo", codigoEntidade)).FirstOrDefault();
        }

        /// <summary>The entity with the CPF/CNPJ, typed with or without its punctuation; null when none.</summary>
        public Entidade ObterEntidadeCpfCnpj(string cpfCnpj)
        {
            // Keeps only the digits so a formatted number also matches the unformatted column,
            // e.g. "123.456.789-09" gives "12345678909"; null becomes an empty string.
            var digitos = new string((cpfCnpj ?? "").Where(char.IsDigit).ToArray());
            // The typed text is compared as given against NR_CPFCNPJ and its digits against
            // NR_CPFCNPJSEM_FORMATACAO; when several entities match, ordering by code returns the
            // lowest.
            using (var contexto = new BancoContexto())
                return contexto.Query<Entidade>(
                    $"SELECT {ColunasEntidade} FROM TBL_ENTIDADES WHERE NR_CPFCNPJ = @numero OR NR_CPFCNPJSEM_FORMATACAO = @digitos ORDER BY CD_ENTIDADE",
                    new DataParameter("numero", cpfCnpj), new DataParameter("digitos", digitos)).FirstOrDefault();
        }

        /// <summary>The city with the code, or null.</summary>
        public Cidade ObterCidade(int codigoCidade)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<Cidade>("SELECT CD_CIDADE AS Codigo, DS_CIDADE AS Descricao, DS_UF AS UF FROM TBL_ENDERECO_CIDADES WHERE CD_CIDADE = @codigo",
                    new DataParameter("codigo", codigoCidade)).FirstOrDefault();
        }

        /// <summary>The entity's delivery addresses, by item.</summary>
        public List<EntidadeEnderecoEntrega> ObterEnderecoEntrega(int codigoEntidade)
        {
            // The first ToList runs the query, so the joining below happens in memory: blank parts
            // are dropped and the rest trimmed, e.g. "Rua A", 10, null, " Centro " gives "Rua A,
            // 10, Centro".
            using (var contexto = new BancoContexto())
                return contexto.Query<Endereco>(
                        "SELECT CD_ITEM AS Item, DS_ENDERECO AS Logradouro, NR_ENDERECO AS Numero, DS_COMPLEMENTO AS Complemento, DS_BAIRRO AS Bairro FROM TBL_ENTIDADES_ENDERECO_ENTREGA WHERE CD_ENTIDADE = @codigo ORDER BY CD_ITEM",
                        new DataParameter("codigo", codigoEntidade))
                    .ToList()
                    .Select(e => new EntidadeEnderecoEntrega
                    {
                        CodigoEntidade = codigoEntidade,
                        CodigoItem = e.Item,
                        DescricaoEndereco = string.Join(", ", new[] { e.Logradouro, e.Numero?.ToString(), e.Complemento, e.Bairro }
                            .Where(p => !string.IsNullOrWhiteSpace(p)).Select(p => p.Trim()))
                    })
                    .ToList();
        }

        /// <summary>Every entity's classifications, for the entities that have several.</summary>
        public List<EntidadeClassificacaoMultipla> ObterMultiplasClassificacoes()
        {
            // The inner join leaves out links whose classification is not in
            // TBL_ENTIDADES_CLASSIFICACAO; rows come grouped by entity, then by classification
            // code.
            using (var contexto = new BancoContexto())
                return contexto.Query<EntidadeClassificacaoMultipla>(
                    "SELECT M.CD_ENTIDADE AS CodigoEntidade, M.CD_CLASSIFICACAO AS CodigoClassificacao, C.DS_CLASSIFICACAO AS DescricaoClassificacao " +
                    "FROM TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA M INNER JOIN TBL_ENTIDADES_CLASSIFICACAO C ON C.CD_CLASSIFICACAO = M.CD_CLASSIFICACAO " +
                    "ORDER BY M.CD_ENTIDADE, M.CD_CLASSIFICACAO").ToList();
        }
    }
}
