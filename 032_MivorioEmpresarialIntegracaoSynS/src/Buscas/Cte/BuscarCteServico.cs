/*
 * Turns a CT-e record into the fiscal document rows sent to the integration. Buscar joins the CT-e
 * to its recipient and series, and to the recipient's classification, payment form and origin and
 * destination cities where they exist. It loads the rows and maps each one through
 * CriarDocumentoFiscal, using the caller's branch. That mapper gets the taxpayer flag, the
 * situation code and the shortened complement from the three private helpers.
 */
using System.Linq;
using System.Collections.Generic;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Cte;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Cte;

public class BuscarCteServico
{
    private readonly BancoContextoBase _contexto;

    public BuscarCteServico(BancoContextoBase contexto)
    {
        _contexto = contexto;
    }

    /// <summary>
    /// Builds the document from rows that are already loaded. The IPI fields and the financial
    /// surcharge are fixed at zero, and the issuer is fixed as "P". The branch's unformatted
    /// CPF/CNPJ becomes the establishment code. The recipient's number loses its dots, dashes and
    /// slashes, so "12.345/0001-9" becomes "1234500019". A null document number is parsed as 0 and
    /// used as both first and last number, and an empty CT-e key is sent as "0". DataEmissao must
    /// have a value. Cancelado is true for every cancelled CT-e, including the ones whose situation
    /// comes out as denied.
    /// </summary>
    private DocumentoFiscal CriarDocumentoFiscal(CTETransportesConhecimentoFrete cteLancamento, Entidade entidadeDocumento, EntidadeClassificacao entidadeClassificacao, 
        FormaPagamento formaPagamento, Cidade cidadeOrigem, Cidade cidadeDestino,SerieNota serie, Entidade filial)
    {
        return new DocumentoFiscal
        {
            CodigoEstabelecimento = filial.NumeroCPFCNPJSemFormatacao,
            CodigoFornecedor = ((entidadeDocumento.NumeroCPFCNPJ.Replace(".", "").Replace("-", "").Replace("/", "") != null) ? entidadeDocumento.NumeroCPFCNPJ.Replace(".", "").Replace("-", "").Replace("/", "") : ""),
            NumeroDocumento = int.Parse(cteLancamento.NumeroDocumento != null ? cteLancamento.NumeroDocumento : "0"),
            NumeroFinal = int.Parse(cteLancamento.NumeroDocumento != null ? cteLancamento.NumeroDocumento : "0"),
            Especie = serie.Especie,
            Serie = cteLancamento.CodigoSerieNF.ToString(),
            DataEscrituracao = cteLancamento.DataCadastro,
            DataEmissao = cteLancamento.DataEmissao.Value,
            ValorContabil = cteLancamento.ValorTotal,
            BaseCalculoIpi = 0.00m,
            ValorIpi = 0.00m,
            IsentasIpi = 0.00m,
            ValorAbatimentoNaoTributado = 0.00m,
            OutrasIpi = 0.00m,
            ValorPedagio = cteLancamento.ValorPedagio,
            AcrescimoFinanceiro=0.00m,
            CodigoModeloDocumentoFiscal = serie.CodigoSintegra,
            ChaveEletronica = (cteLancamento.NumeroChaveCTE != "" ? cteLancamento.NumeroChaveCTE : "0"),
            Complemento = LimitarTamanhoString(cteLancamento.Complemento, 100),
            ValorDesconto = cteLancamento.ValorDesconto,
            ValorFrete = cteLancamento.ValorFrete,
            ValorSeguro = cteLancamento.ValorSeguro,
            ContribuinteCms = RetornoTipoContribuinte(entidadeDocumento, entidadeClassificacao),
            EminenteDocumentoFiscal = "P",
            FinalidadeOperacao = entidadeClassificacao != null ? entidadeClassificacao.NumeroClassificacao : 0,
            TipoPagamento = (Mivorio.IntegracaoSyn.Entidades.Enumeradores.TipoPagamento)formaPagamento.TipoPagamento,
            MeioPagamento = formaPagamento.NumeroFormaPagamentoNfe,
            CodigoSituacaoDocumentoFiscal = VerificarSituacaoDocumento(cteLancamento.CodigoStatusCte, cteLancamento.CodigoStatusCteRetorno.GetValueOrDefault()),
            Cancelado = cteLancamento.CodigoStatusCte == EStatusLancamento.Cancelado,
            CodigoRaisOrigem = cidadeOrigem.CodigoRais,
            CodigoRaisDestino = cidadeDestino.CodigoRais,
            CodigoLancamento = (long)cteLancamento.Codigo            
        };
    }

    /// <summary>
    /// Finalizado gives DocumentoRegular. Cancelado gives NfeDenegada when the return status is in
    /// the list, and DocumentoCancelado otherwise. Any other status keeps the initial
    /// DocumentoRegular. For example, Cancelado with 205 gives NfeDenegada. Cancelado with no
    /// return status arrives as 0, through GetValueOrDefault in the caller, and gives
    /// DocumentoCancelado.
    /// </summary>
    private TipoSituacaoDocumentoFiscal VerificarSituacaoDocumento(EStatusLancamento status, int statusNfe)
    {
        List<int> codigosDeCancelamento = new() { 110, 205, 301, 303 };
        var retorno = TipoSituacaoDocumentoFiscal.DocumentoRegular;
        if (status == EStatusLancamento.Finalizado)
            retorno = TipoSituacaoDocumentoFiscal.DocumentoRegular;
        else if (status == EStatusLancamento.Cancelado && !codigosDeCancelamento.Contains(statusNfe))
            retorno = TipoSituacaoDocumentoFiscal.DocumentoCancelado;
        else if (status == EStatusLancamento.Cancelado && codigosDeCancelamento.Contains(statusNfe))
            retorno = TipoSituacaoDocumentoFiscal.NfeDenegada;
        return retorno;
    }

    /// <summary>
    /// Keeps the first tamanho characters. With 100, a 130-character complement keeps characters 0
    /// to 99, and a shorter one is returned unchanged.
    /// </summary>
    private string LimitarTamanhoString(string texto, int tamanho)
    {
        if (texto.Length > tamanho)
        {
            return texto.Substring(0, tamanho);
        }
    
        return texto;
    }

    /// <summary>
    /// Returns "1" when the recipient's classification row was found and is marked Contribuinte, or
    /// when its state registration indicator is 1; otherwise returns "0". The classification row
    /// comes from a left join and can be null, which fails the first test.
    /// </summary>
    private string RetornoTipoContribuinte(Entidade entidadeDocumento, EntidadeClassificacao entidadeClassificacao)
    {
        string tipo = "0";

        if ((!string.IsNullOrEmpty(entidadeDocumento.CodigoClassificacao.ToString()) && entidadeClassificacao != null && entidadeClassificacao.Contribuinte) || entidadeDocumento.NumeroIndicadorInscricaoEstadual == 1)
            tipo = "1";

        return tipo;
    }

    /// <summary>
    /// The fiscal document of the CT-e: with its recipient and the recipient's classification, its
    /// payment form, its cities of origin and destination and its series.
    /// </summary>
    public List<DocumentoFiscal> Buscar(int codigo, Entidade filial)
    {
        // The joins on recipient and series are inner, so a CT-e missing either one yields an
        // empty list; the other four joins can give null. ToList runs the query first, so the
        // mapping happens in memory. A null payment form or city is replaced by a new instance so
        // the mapper can read its fields, while a null classification is passed through and
        // checked by the mapper.
        return (from cte in _contexto.CTETransporteConhecimentoFrete
                join entidade in _contexto.Entidades on cte.CodigoDestinatario equals entidade.Codigo
                from classificacao in _contexto.ObterTabela<EntidadeClassificacao>().Where(x => x.Codigo == entidade.CodigoClassificacao).DefaultIfEmpty()
                from formaPagamento in _contexto.ObterTabela<FormaPagamento>().Where(x => x.Codigo == cte.CodigoFormaPagamento).DefaultIfEmpty()
                from cidadeOrigem in _contexto.ObterTabela<Cidade>().Where(x => x.Codigo == cte.CodigoCidadeOrigem).DefaultIfEmpty()
                from cidadeDestino in _contexto.ObterTabela<Cidade>().Where(x => x.Codigo == cte.CodigoCidadeDestino).DefaultIfEmpty()
                join serie in _contexto.Series on cte.CodigoSerieNF equals serie.Codigo
                where cte.Codigo == codigo
                select new { cte, entidade, classificacao, formaPagamento, cidadeOrigem, cidadeDestino, serie })
            .ToList()
            .Select(x => CriarDocumentoFiscal(x.cte, x.entidade, x.classificacao, x.formaPagamento ?? new FormaPagamento(), x.cidadeOrigem ?? new Cidade(), x.cidadeDestino ?? new Cidade(), x.serie, filial))
            .ToList();
    }
}
