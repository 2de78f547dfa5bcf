using System;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    public class NFSEConfiguracao
    {
        public String ChaveAcesso { get; set; } //Somente para os provedores (Sempre p/ Campinhas e algumas vezes nas cidades fora do Railway)
        public String EnderecoWsdl { get; set; } //Somente para os provedores custons (campinhas)
    }
}
