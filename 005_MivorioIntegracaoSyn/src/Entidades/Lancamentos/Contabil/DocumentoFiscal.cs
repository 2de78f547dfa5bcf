/*
 * Lists a few fiscal-document fields at scattered Indice positions: entry date, FUNRURAL base,
 * rate and value, a cancelled flag and the freight modality. It does not derive from
 * ConteudoLinha, unlike the line records here.
 */
using Mivorio.GeradorArquivoTexto;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Contabil
{
    public class DocumentoFiscal
    {
        /// <summary>
        /// The only field here that names an explicit FormatoData: day, month and year separated by
        /// slashes.
        /// </summary>
        [ValorData(Indice = 9, FormatoData = "dd/MM/yyyy")]
        public Nullable<DateTime> DataEntrada { get; set; }

        [ValorDecimal(Indice = 16, Precisao = 2)]
        public decimal BaseCalculoFunrural { get; set; }

        [ValorDecimal(Indice = 17, Precisao = 2)]
        public decimal AliquotaFunrural { get; set; }

        [ValorDecimal(Indice = 18, Precisao = 2)]
        public decimal ValorFunrural { get; set; }

        [ValorBoleano(Indice = 34)]
        public bool Cancelado { get; set; }

        [ValorNumerico(Indice = 35)]
        public Nullable<int> ModalidadeFrete { get; set; }

        public DocumentoFiscal()
        {
        }
    }
}
