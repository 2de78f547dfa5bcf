/*
 * Reads the receipts recorded on a set of receivable bills. Buscar removes repeated codes and
 * joins each bill to its receipt records and to its customer, and to its payment form where there
 * is one. Rows are sorted by bill and instalment. Each row is then mapped to a DuplicataAReceber,
 * with the caller's branch giving the branch CPF/CNPJ.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Duplicata.Receber;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Duplicata.Receber;
public class BuscarDuplicataAReceberServico
{
    private readonly BancoContextoBase _contexto;

    public BuscarDuplicataAReceberServico(BancoContextoBase contexto)
    {
        _contexto = contexto;
    }

    /// <summary>
    /// Builds one record per receipt row. The receipt date comes from the payment row's
    /// DataPagamento. The instalment is padded to three digits, so 12 becomes "012". The document
    /// number goes through Convert.ToInt32. The accounting table is 0 when the payment form has
    /// none.
    /// </summary>
    private DuplicataAReceber CriarDuplicatasAReceber(
        TituloReceber duplicata, 
        Entidade cliente, 
        TituloReceberBaixa duplicataBaixa, 
        Entidade entidadeFilial,
        FormaPagamento formaPagamento)
    {
        return new DuplicataAReceber()
        {
            FilialCnpjCpf = entidadeFilial.NumeroCPFCNPJ,
            ClienteCnpjCpf = cliente.NumeroCPFCNPJ,
            DataDocumentoFiscal = duplicata.DataLancamento,
            NumeroDuplicata = Convert.ToInt32(duplicata.NumeroDocumento),
            NumeroParcela =  duplicataBaixa.NumeroParcela.ToString().PadLeft(3, '0'),
            DataRecebimento = duplicataBaixa.DataPagamento,
            ValorPago = duplicataBaixa.ValorPagamento,
            ValorMulta = duplicataBaixa.ValorMulta,
            ValorJuros =  duplicataBaixa.ValorJuros,
            ValorDesconto  = duplicataBaixa.ValorDesconto,
            TabelaContabil = formaPagamento.CodigoTabelaContabil.GetValueOrDefault(),
            CodigoLancamento = (long)duplicata.Codigo
        };
    }

    /// <summary>
    /// The receipt records of the given bills: one per receipt, with the bill's customer and the
    /// payment form of the bill.
    /// </summary>
    public List<DuplicataAReceber> Buscar(List<int> codigos, Entidade entidadeFilial)
    {
        // Distinct removes repeated codes from the filter list. Each receipt of a bill still gives
        // its own record.
        var codigosDistintos = codigos.Distinct().ToList();

        // Inner joins leave out bills with no receipt or no customer. ToList runs the query before
        // the in-memory mapping, which gets an empty FormaPagamento in place of a missing one.
        return (from duplicata in _contexto.ObterTabela<TituloReceber>()
                join duplicataBaixa in _contexto.ObterTabela<TituloReceberBaixa>() on duplicata.Codigo equals duplicataBaixa.CodigoLancamento
                join cliente in _contexto.Entidades on duplicata.CodigoEntidade equals cliente.Codigo
                from formaPagamento in _contexto.ObterTabela<FormaPagamento>().Where(x => x.Codigo == duplicata.CodigoFormaPagamento).DefaultIfEmpty()
                where codigosDistintos.Contains(duplicata.Codigo)
                orderby duplicata.Codigo, duplicataBaixa.NumeroParcela
                select new { duplicata, cliente, duplicataBaixa, formaPagamento })
            .ToList()
            .Select(x => CriarDuplicatasAReceber(x.duplicata, x.cliente, x.duplicataBaixa, entidadeFilial, x.formaPagamento ?? new FormaPagamento()))
            .ToList();
    }
}
