namespace Mivorio.Empresarial.Entities.Exportacoes.Siproquin.Enum
{
    /// <summary>Direction of a note, as the Siproquin export and the carrier check (ValidarTransportador) take it.</summary>
    public enum TipoNota
    {
        Entrada = 0,
        Saida = 1,

        /// <summary>The other notes screen's name for its (outgoing) note, as its other call passes Saida.</summary>
        NotaFiscal = Saida
    }
}
