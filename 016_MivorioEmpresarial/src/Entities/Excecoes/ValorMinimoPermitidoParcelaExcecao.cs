using System;

namespace Mivorio.Empresarial.Entities.Excecoes
{
    /// <summary>An instalment below the payment term's minimum (VL_MINIMO_PARCELA); the screens then remove the document's payments.</summary>
    public class ValorMinimoPermitidoParcelaExcecao : Exception
    {
        public ValorMinimoPermitidoParcelaExcecao(string mensagem) : base(mensagem)
        {
        }
    }
}
