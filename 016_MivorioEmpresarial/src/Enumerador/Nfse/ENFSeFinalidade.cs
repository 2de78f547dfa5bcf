using System.Collections.Generic;
using System.ComponentModel;
using Mivorio.Empresarial.Entities;

namespace Mivorio.Empresarial.Utilitarios.Enums.Faturamento
{
    /// <summary>The purpose of an invoice (NR_FINALIDADE_NFE, the finNFe codes of the layout).</summary>
    public enum ENFSeFinalidade
    {
        [Description("Normal")]
        Normal = 1,

        [Description("Complementar")]
        Complementar = 2,

        [Description("Ajuste")]
        Ajuste = 3,

        [Description("Devolução de mercadoria")]
        Devolucao = 4,

        [Description("Nota de crédito")]
        Credito = 5,

        [Description("Nota de débito")]
        Debito = 6
    }

    /// <summary>The kinds of credit or debit note (tpNFCredito, tpNFDebito) a purpose allows.</summary>
    public static class ENFSeFinalidadeExtensions
    {
        /// <summary>The note kinds of a credit or debit note, as code and description; none for the other purposes.</summary>
        public static List<CodigoDescricaoGenerico> ObterTiposFinalidades(this ENFSeFinalidade finalidade)
        {
            switch (finalidade)
            {
                case ENFSeFinalidade.Debito:
                    return Lista("Transferência de créditos para cooperativas", "Anulação de crédito por saídas imunes/isentas",
                        "Débitos de notas fiscais não processadas na apuração", "Multa e juros", "Transferência de crédito de sucessão",
                        "Pagamento antecipado", "Perda em estoque");
                case ENFSeFinalidade.Credito:
                    return Lista("Multa e juros", "Apropriação de crédito presumido de IBS sobre o saldo devedor na ZFM", "Retorno");
                default:
                    return new List<CodigoDescricaoGenerico>();
            }
        }

        private static List<CodigoDescricaoGenerico> Lista(params string[] descricoes)
        {
            var itens = new List<CodigoDescricaoGenerico>();
            for (var i = 0; i < descricoes.Length; i++)
                itens.Add(new CodigoDescricaoGenerico { Codigo = i + 1, Descricao = descricoes[i] });
            return itens;
        }
    }
}
