/*
 * Loads registration rows by code and turns each into a Pessoa record with normalized CEP, phone
 * and inscription type. Buscar runs one database query that left-joins each row to its city and
 * federal activity. It then builds the results in memory through Criar. FiltrarApenasNumeros
 * supplies the digit-only text that Criar formats.
 */
using System.Linq;
using System.Collections.Generic;
using System;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.IntegracaoSyn.Resources;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas;

public partial class BuscaPessoasServico
{
    private readonly BancoContextoBase _contexto;

    public BuscaPessoasServico(BancoContextoBase contexto)
    {
        _contexto = contexto;
    }

    /// <summary>
    /// Maps one registration, its city and its optional activity into a Pessoa; the caller must
    /// pass a non-null city, since CodigoRais is read without a null check.
    /// </summary>
    private Pessoa Criar(Entidade entidade, Cidade cidade, AtividadeFederal atividadeFederal)
    {
        // A null CEP becomes an empty string. With fewer than 8 digits the CEP is kept
        // unformatted; otherwise the first 8 digits are shaped, so "12345-678" gives "12.345-678".
        var cepNumeros = entidade.CEP == null ? "" : FiltrarApenasNumeros(entidade.CEP);
        // More than 11 digits after removing formatting means CNPJ, else CPF, including an empty
        // number. The phone keeps its first 8 digits: "(11) 98765-4321" gives digits "11987654321"
        // and so 11987654. NumeroDdd must hold only digits; null or empty becomes 0.
        var entidadeRetorno = new Pessoa
        {
            NomePessoa = entidade.Nome,
            TipoInscricaoFederal = UtilitarioTexto.RemoverFormatacaoCnpjCpf(entidade.NumeroCPFCNPJ ?? "").Length > 11 ? TipoInscricaoFederal.Cnpj : TipoInscricaoFederal.Cpf,
            InscricaoFederal = entidade.NumeroCPFCNPJ,
            CodigoRais = cidade.CodigoRais.ToString(),
            AtividadeFederal = atividadeFederal?.NumeroCnae,
            Suframa = entidade?.Suframa,
            AliquotaSimplesNacional = 0.00m,
            InscricaoProdutor = entidade?.NumeroInscricaoProdutor,
            ProdutorRural = entidade.ProdutorRural,
            Cep = cepNumeros.Length < 8 ? cepNumeros : cepNumeros.Substring(0, 2) + "." + cepNumeros.Substring(2, 3) + "-" + cepNumeros.Substring(5, 3),
            Bairro = entidade.Bairro,
            Telefone = (string.IsNullOrEmpty(entidade.Telefone)) ? 0 : int.Parse(FiltrarApenasNumeros(entidade.Telefone).Length > 8 ? FiltrarApenasNumeros(entidade.Telefone).Substring(0, 8) : FiltrarApenasNumeros(entidade.Telefone)),
            Ddd = int.Parse(string.IsNullOrEmpty(entidade.NumeroDdd) ? "0" : entidade.NumeroDdd),
            Complemento = entidade.DescricaoComplemento,
            Email = entidade.Email,
            Endereco = entidade.Endereco,
            Logradouro = entidade?.Logradouro,
            InscricaoEstadual = entidade.InscricaoEstadual,
            NumeroEndereco = entidade.NumeroEndereco ?? 0,
            InscricaoMunicipal = entidade.InscricaoMunicipal,
            SiglaEstado = cidade?.Uf,
            PaginaInternet = entidade.Site ?? ""
        };

        return entidadeRetorno;
    }

    /// <summary>
    /// Strips every character other than 0-9 from the value's ToString text, so the value must not
    /// be null.
    /// </summary>
    private string FiltrarApenasNumeros<T>(T dado) => new Regex("[^0-9]").Replace(dado.ToString(), "");

    /// <summary>
    /// The people of the given registrations, each with its city and federal activity.
    /// </summary>
    public List<Pessoa> Buscar(List<int> codigos)
    {
        // Duplicates are removed so each code appears once in the SQL IN list; the output still
        // has one Pessoa per matching row, ordered by code.
        var codigosDistintos = codigos.Distinct().ToList();

        // Codes with no registration are skipped. ToList runs the query first, because Criar is a
        // C# method. A missing city becomes an empty Cidade so Criar can read it, while a missing
        // activity stays null.
        return (from entidade in _contexto.Entidades
                from cidade in _contexto.ObterTabela<Cidade>().Where(x => x.Codigo == entidade.CodigoCidade).DefaultIfEmpty()
                from atividadeFederal in _contexto.ObterTabela<AtividadeFederal>().Where(x => x.Codigo == entidade.CodigoAtividadeFederal).DefaultIfEmpty()
                where codigosDistintos.Contains(entidade.Codigo)
                orderby entidade.Codigo
                select new { entidade, cidade, atividadeFederal })
            .ToList()
            .Select(x => Criar(x.entidade, x.cidade ?? new Cidade(), x.atividadeFederal))
            .ToList();
    }
}
