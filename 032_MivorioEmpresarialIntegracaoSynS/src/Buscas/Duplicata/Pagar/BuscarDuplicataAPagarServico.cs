/*
 * Reads the payments made on a set of payable bills. Buscar removes repeated codes and joins each
 * bill to its payment records and to its entity, and to its payment form where there is one. Rows
 * are sorted by bill and instalment. Each row then becomes a DuplicataAPagar, with the caller's
 * branch supplying the branch CPF/CNPJ.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Finaceiro;
using TituloPagar = Mivorio.Empresarial.BD.Tabelas.Finaceiro.TituloPagar;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Duplicata.Pagar;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Duplicata.Pagar;
public class BuscarDuplicataAPagarServico
{
    private readonly BancoContextoBase _contexto;

    public BuscarDuplicataAPagarServico(BancoContextoBase contexto)
    {
        _contexto = contexto;
    }

    /// <summary>
    /// Builds one record per payment row. The instalment number is padded to three digits, so 7
    /// becomes "007". The bill's document number is converted with Convert.ToInt32. The accounting
    /// table is taken from the payment form and is 0 when the form has none.
    /// </summary>
    private DuplicataAPagar CriarDuplicatasAReceber(
        TituloPagar duplicata, 
        Entidade cliente, 
        TituloPagarBaixa duplicataBaixa,
        Entidade entidadeFilial,
        FormaPagamento formaPagamento)
    {
        return new DuplicataAPagar()
        {
            FilialCnpjCpf = entidadeFilial.NumeroCPFCNPJ,
            ClienteCnpjCpf = cliente.NumeroCPFCNPJ,
            DataDocumentoFiscal = duplicata.DataLancamento,
            NumeroDuplicata = Convert.ToInt32(duplicata.NumeroDocumento),
            NumeroParcela =  duplicataBaixa.NumeroParcela.ToString().PadLeft(3, '0'),
            DataPagamento = duplicataBaixa.DataPagamento,
            ValorPago = duplicataBaixa.ValorPagamento,
            ValorMulta = duplicataBaixa.ValorMulta,
            ValorJuros =  duplicataBaixa.ValorJuros,
            ValorDesconto  = duplicataBaixa.ValorDesconto,
            TabelaContabil = formaPagamento.CodigoTabelaContabil.GetValueOrDefault(),
            CodigoLancamento = (long)duplicata.Codigo
        };
    }

    /// <summary>
    /// The payment records of the given bills: one per payment, with the bill's supplier and the
    /// payment form of the bill.
    /// </summary>
    public List<DuplicataAPagar> Buscar(List<int> codigos, Entidade entidadeFilial)
    {
        // Distinct removes repeated codes from the list the query filters on. A bill with several
        // payments still yields one record per payment.
        var codigosDistintos = codigos.Distinct().ToList();

        // Bills with no payment or no entity are dropped by the inner joins. Rows come ordered by
        // bill code and then by instalment. ToList loads them before mapping, and a missing
        // payment form is replaced by an empty instance.
        return (from duplicata in _contexto.TituloPagar
                join duplicataBaixa in _contexto.TituloPagarBaixa on duplicata.Codigo equals duplicataBaixa.CodigoLancamento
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
