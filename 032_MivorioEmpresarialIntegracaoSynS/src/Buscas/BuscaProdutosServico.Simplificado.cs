/*
 * Loads items by code and maps each into a Produto for the given branch. Buscar inner-joins each
 * item to its unit and group in one query. It then calls CriarProduto in memory. CriarProduto
 * always builds the base record through CriarProdutoSemDacon. Only for items flagged GerarDacon
 * does CriarProdutoComDacon rebuild it with the PIS/COFINS fields added.
 */
using System.Linq;
using System.Collections.Generic;
using System;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;
using Mivorio.Empresarial.IntegracaoSyn.Resources;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas;

public partial class BuscaProdutosServico
{
    private readonly BancoContextoBase _contexto;

    public BuscaProdutosServico(BancoContextoBase contexto)
    {
        _contexto = contexto;
    }

    /// <summary>
    /// The DACON variant is a new object that copies the base fields, so any field added to
    /// CriarProdutoSemDacon must also be copied there.
    /// </summary>
    private Produto CriarProduto(Material material, MaterialUnidade materialUnidade, Grupo grupo, Entidade filial)
    {
        var entidadeRetorno = CriarProdutoSemDacon(material, materialUnidade, grupo, filial);

        if (material.GerarDacon)
            entidadeRetorno = CriarProdutoComDacon(material, entidadeRetorno);

        return entidadeRetorno;
    }

    /// <summary>
    /// CodigoEmpresa is the branch's CPF/CNPJ, not a numeric code. A null CodigoTipoItem becomes 0,
    /// and a non-numeric one makes int.Parse throw. Boolean.GetHashCode gives 1 for true and 0 for
    /// false, so CalculoDacon is 1 exactly when GerarDacon is set.
    /// </summary>
    private Produto CriarProdutoSemDacon(Material material, MaterialUnidade materialUnidade, Grupo grupo, Entidade filial)
    {
        return new Produto()
        {
            CodigoEmpresa = filial.NumeroCPFCNPJ,
            Referencia = material.Codigo.ToString(),
            CodigoGrupo = grupo.CodigoGrupoMivorioTributario,
            Descricao = material.Descricao,
            ClassificacaoFiscal = ValidacaoCodigoNcm(material.CodigoNcm),
            UnidadeMedida = materialUnidade.Abreviatura,
            TipoDoItem = int.Parse(material.CodigoTipoItem ?? "0"),
            CalculoDfn = 0,
            CalculoDacon = material.GerarDacon.GetHashCode()
        };
    }

    /// <summary>
    /// A null NCM yields the fixed "9999.99.99". Otherwise the digits are right-padded with zeros
    /// to 8 and cut to 8, then shaped as 4.2.2. For example "84713012" gives "8471.30.12", and
    /// "8471" gives "8471.00.00".
    /// </summary>
    private string ValidacaoCodigoNcm(string codigoNcm)
    {
        if (codigoNcm == null) return "9999.99.99";

        // Non-digits are stripped before padding, so a formatted input such as "8471.30"
        // still yields at least 8 digits.
        return FiltrarApenasNumeros(codigoNcm).PadRight(8, '0').Substring(0, 4) 
                + "." 
                + FiltrarApenasNumeros(codigoNcm).PadRight(8, '0').Substring(4, 2) 
                + "." 
                + FiltrarApenasNumeros(codigoNcm).PadRight(8, '0').Substring(6, 2);
    }

    /// <summary>
    /// Requires CodigoTipoApuracaoDacon to have a value, since .Value throws on null. That same
    /// code feeds both the apuration type and CodigoProdutoAliquotaDiferenciada. Each of the credit
    /// and debit table codes is written to both its PIS and COFINS fields.
    /// </summary>
    private Produto CriarProdutoComDacon(Material material, Produto entidadeRetorno)
    {
        return new Produto()
        {
            CodigoEmpresa = entidadeRetorno.CodigoEmpresa,
            Referencia = entidadeRetorno.Referencia,
            CodigoGrupo = entidadeRetorno.CodigoGrupo,
            Descricao = entidadeRetorno.Descricao,
            ClassificacaoFiscal = entidadeRetorno.ClassificacaoFiscal,
            UnidadeMedida = entidadeRetorno.UnidadeMedida,
            TipoDoItem = entidadeRetorno.TipoDoItem,
            CalculoDfn = 0,
            CalculoDacon = entidadeRetorno.CalculoDacon,
            DaconTipoApuracao = (TipoApuracaoDacon)material.CodigoTipoApuracaoDacon.Value,
            CodigoProdutoAliquotaDiferenciada = material.CodigoTipoApuracaoDacon,
            AliquotaPisEntrada = material.AliquotaPisDaconEntrada,
            AliquotaPisSaida = material.AliquotaPisDacon,
            AliquotaCofinsEntrada = material.AliquotaCofinsDaconEntrada,
            AliquotaCofinsSaida = material.AliquotaCofinsDacon,
            CstConfinsEntrada = material.CodigoSituacaoTributariaCofinsEntrada,
            CstConfinsSaida = material.CodigoSituacaoTributariaCofinsSaida,
            CstPisPasepEntrada = material.CodigoSituacaoTributariaPisEntrada,
            CstPisPasepSaida = material.CodigoSituacaoTributariaPisSaida,
            TipoCreditoCofins = material.CodigoTabelaSpedtipoCreditoPisCofins,
            TipoCreditoPisPasep = material.CodigoTabelaSpedtipoCreditoPisCofins,
            TipoDebitoCofins = material.CodigoTabelaSpedtipoDeditoPisCofins,
            TipoDebitoPisPasep = material.CodigoTabelaSpedtipoDeditoPisCofins
        };
    }

    /// <summary>
    /// Removes all non-digit characters from the value's text; the value must not be null.
    /// </summary>
    private string FiltrarApenasNumeros<T>(T dado) => new Regex("[^0-9]").Replace(dado.ToString(), "");

    /// <summary>
    /// The products of the given items, each with its unit and group, for the branch.
    /// </summary>
    public List<Produto> Buscar(List<int> codigos, Entidade filial)
    {
        // Because these are inner joins, an item with no matching unit or group is left out of the
        // result. ToList runs the query before CriarProduto runs in memory.
        var codigosDistintos = codigos.Distinct().ToList();

        return (from material in _contexto.Materiais
                join materialUnidade in _contexto.ObterTabela<MaterialUnidade>() on material.CodigoUnidade equals materialUnidade.Codigo
                join grupo in _contexto.ObterTabela<Grupo>() on material.CodigoGrupo equals grupo.Codigo
                where codigosDistintos.Contains(material.Codigo)
                orderby material.Codigo
                select new { material, materialUnidade, grupo })
            .ToList()
            .Select(x => CriarProduto(x.material, x.materialUnidade, x.grupo, filial))
            .ToList();
    }
}
