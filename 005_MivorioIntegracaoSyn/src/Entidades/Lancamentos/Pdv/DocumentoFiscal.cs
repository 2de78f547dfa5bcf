/*
 * Holds a sparse set of tagged values at indices 9, 16 to 18, 34 and 35. Unlike its neighbours, it
 * neither derives from ConteudoLinha nor has a fixed Identificador.
 */
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv
{
    using GeradorArquivoTexto;

    public class DocumentoFiscal
    {
        [ValorData(Indice = 9, FormatoData = "dd/MM/yyyy")]
        public DateTime? DataEntrada { get; set; }

        [ValorDecimal(Indice = 16, Precisao = 2)]
        public decimal BaseCalculoFunrural { get; set; }

        [ValorDecimal(Indice = 17, Precisao = 2)]
        public decimal AliquotaFunrural { get; set; }

        [ValorDecimal(Indice = 18, Precisao = 2)]
        public decimal ValorFunrural { get; set; }

        [ValorBoleano(Indice = 34)]
        public bool Cancelado { get; set; }

        [ValorNumerico(Indice = 35)]
        public int? ModalidadeFrete { get; set; }
    }
}
