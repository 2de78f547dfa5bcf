// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaCarioca
{
    public enum ItemsChoiceType3
    {
        Protocolo,
    }
    public enum NaturezaOperacao
    {
        Tributacao_Fora_Municipio,
    }
}
