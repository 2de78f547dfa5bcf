using System;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Duplicata.Receber;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Duplicata.Receber;
/// <summary>
/// Maps a receivable bill and one of its payments to a receipt record.
/// </summary>
public class BuscarDuplicataAReceberServico
{
    private readonly BancoContextoBase _contexto;

    public BuscarDuplicataAReceberServico(BancoContextoBase contexto)
    {
        _contexto = contexto;
    }

    /// <summary>
    /// NumeroDocumento must be numeric and fit an int, or Convert throws. The instalment number is
    /// padded to three digits, so 2 becomes "002". A missing accounting table becomes 0.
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
}
