// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.WsPronimProducao
{
    /// <summary>Os clientes de homologação no endereço de produção (NotaPronin.GetWsdl).</summary>
    public partial class BasicHttpBinding_INFSEConsultas : WsPronimHomologacao.BasicHttpBinding_INFSEConsultas
    {
        public BasicHttpBinding_INFSEConsultas()
        {
            Url = "http://nfse.patobranco.pr.gov.br/NFSEWS/Services.svc";
        }
    }
    public partial class BasicHttpBinding_INFSEGeracao : WsProninHomologacao.basic_INFSEGeracao
    {
        public BasicHttpBinding_INFSEGeracao()
        {
            Url = "http://nfse.patobranco.pr.gov.br/NFSEWS/Services.svc";
        }
    }
}
