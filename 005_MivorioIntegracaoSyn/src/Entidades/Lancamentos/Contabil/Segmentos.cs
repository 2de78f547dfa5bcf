/*
 * Pairs the accounting document list with the DocumentoGerencial list; neither is initialised, so
 * both are null until assigned.
 */
using System.Collections.Generic;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Contabil
{
    public class Segmentos
    {
        public List<DocumentoContabil> LancamentoContabil { get; set; }

        public List<DocumentoGerencial> LancamentoGerencial { get; set; }
    }
}
