/*
 * Result of a TEF operation as returned by the integrators: host identifiers, card and brand data,
 * installments, success flag and error text.
 */
namespace Mivorio.TEF.Entidades.Base
{
    public class InformacoesTransacao
    {
        public int CodigoLancamento { get; set; }

        public string Nsu { get; set; }
        
        public string NsuHost { get; set; }

        public string NsuFepas { get; set; }

        public string ReciboOperadora { get; set; }

        public bool ProcessamentoComSucesso { get; set; }

        public string Bandeira { get; set; }

        public string NomeCartao { get; set; }

        public string NumeroCartao { get; set; }

        public int QuantidadeParcelas { get; set; }

        public string CodigoBandeiraSitef { get; set; }

        public string DescricaoErro { get; set; }
        
        public bool TransacaoCredito { get; set; }

        public int NumeroControleTransacao { get; set; }

        public string NsuCancelado { get; set; }
    }
}
