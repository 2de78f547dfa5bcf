// Stand-in of the Internet Explorer browser control interop (Interop.SHDocVw). 026 only declares
// a field of this type (frm_Busca_Dados_SEFAZ); Internet Explorer does not exist under Mono.
namespace SHDocVw
{
    public interface WebBrowser_V1
    {
    }
}
