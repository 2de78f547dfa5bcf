using System.Collections.Generic;

namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>
    /// The bank slip a report prints (Opcoes_Relatorio.DadosBoleto) and whose PDF the finance service
    /// stores: the entry, or the instalments chosen, and where the PDF was written.
    /// </summary>
    public class DadosBoleto
    {
        public int CodigoEmpresa { get; set; }
        public int CodigoFilial { get; set; }
        public int CodigoLancamento { get; set; }
        public string CaminhoPdf { get; set; }
        /// <summary>How the instalments of the slip are found: by document code, by instalment id, or by the list below.</summary>
        public TipoCodigoBuscaParcela TipoCodigoBuscaParcela { get; set; }
        /// <summary>Ids of the instalments printed together (collective printing, grouped invoices).</summary>
        public IEnumerable<int> listaIdsParcelas { get; set; }
    }

    /// <summary>How a slip's instalments are looked up.</summary>
    public enum TipoCodigoBuscaParcela
    {
        CodDocumento = 0,
        Id_Parcela = 1,
        ListaCodigoParcela = 2
    }
}
