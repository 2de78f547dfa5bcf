using System.Collections.Generic;

namespace Mivorio.Empresarial.Negocios
{
    /// <summary>
    /// Answer of a business service: it succeeded when it holds no error. Each error names the property
    /// it is about, so the screen can mark the control bound to it (Procedures.IsSucessoRespostaServico).
    /// </summary>
    public class ServicoResposta
    {
        public List<ServicoErro> Erros { get; set; } = new List<ServicoErro>();

        public bool IsSucesso => Erros == null || Erros.Count == 0;
    }

    /// <summary>A service answer that carries data.</summary>
    public class ServicoResposta<T> : ServicoResposta
    {
        public T Dados { get; set; }
    }

    /// <summary>One error of a service answer.</summary>
    public class ServicoErro
    {
        public string NomePropriedade { get; set; }
        public string IdentificacaoErro { get; set; }
        public string MensagemErro { get; set; }
    }
}
