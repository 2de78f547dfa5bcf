using System.ComponentModel;

namespace Mivorio.Empresarial.BD.Enumeradores
{
    /// <summary>
    /// How the ISSQN of the service provider is taxed under an operation nature (the national NFS-e's
    /// tribISSQN); the nature screen lists these in value order and saves the chosen index in
    /// NR_TIPO_TRIBUTACAO_PRESTADOR, so the index is the value.
    /// </summary>
    public enum TipoTributacaoPrestadorEnum
    {
        [Description("Não informado")] Nenhum = 0,
        [Description("Operação tributável")] Tributavel = 1,
        [Description("Imunidade")] Imunidade = 2,
        [Description("Exportação de serviço")] Exportacao = 3,
        [Description("Não incidência")] NaoIncidencia = 4
    }
}
