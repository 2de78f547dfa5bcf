namespace Mivorio.Empresarial.Entities.Faturamento.Enumeradores
{
    /// <summary>The mode a document screen's Controla_Botoes sets up (its Comando code: 4 viewing a loaded record).</summary>
    public enum Operacoes : byte
    {
        Consultar = 4
    }
}
