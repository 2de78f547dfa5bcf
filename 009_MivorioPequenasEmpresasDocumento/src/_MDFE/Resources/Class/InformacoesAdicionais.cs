/*
 * Two free-text strings kept under MDFETransmitir.InformacoesAdicionais; both stay null unless
 * set.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{

    public class InformacoesAdicionais
    {
        public string InformacaoAdicional { get; set; }
        public string InformacaoComplementar { get; set; }
    }
}
