namespace Mivorio.Empresarial.Entities.Entidades
{
    /// <summary>X_ENTIDADE_PUBLICA of a customer, in the order of the customer screen's list.</summary>
    public enum TipoEntidadePublica
    {
        /// <summary>"Configuração Padrão".</summary>
        Padrao = 0,

        /// <summary>"Entidade Pública".</summary>
        Sim = 1,

        Cooperativa = 2
    }
}
