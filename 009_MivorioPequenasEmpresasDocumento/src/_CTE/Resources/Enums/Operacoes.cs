namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums
{
    /// <summary>Serviços da SEFAZ do CT-e, cada um com o seu endereço em WsdlService.</summary>
    public enum Operacoes
    {
        Transmitir,
        RetornoTransmitir,
        ConsultarStatusServico,
        ConsultarCadastro,
        ConsultarProtocolo,
        Inutilizar,
        Evento
    }
}
