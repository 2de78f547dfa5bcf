using Mivorio.IntegracaoSyn.Entidades.Enumeradores;

namespace Mivorio.Empresarial.IntegracaoSyn.Entidades
{
    /// <summary>
    /// Entidade da estrutura de logs de integração com os campos: Integrações realizadas, status de requisição e mensagem criada
    /// </summary>
    public class LogIntegracao
    {
        /// <summary>
        /// Number of integrations carried out in the run this log describes.
        /// </summary>
        public int Integracoes { get; set; }
        public StatusRequisicao Status { get; set; }
        public string Mensagem { get; set; }
    }
}
