// Stand-in of the Internet Explorer DOM interop (Microsoft.mshtml, namespace mshtml; Visual Basic
// also reaches it as MSHTML). Internet Explorer's DOM does not exist under Mono: these are the
// interfaces and members that 026 (frmMateriaisEcommerce, frm_Busca_Dados_SEFAZ) calls, so that
// its code compiles; a WebBrowser document under Mono does not implement them.
using System.Collections;

namespace mshtml
{
    public interface IHTMLStyle
    {
        object backgroundColor { get; set; }
    }

    public interface IHTMLElement
    {
        string innerHTML { get; set; }
        IHTMLStyle style { get; }
    }

    public interface IHTMLElement3
    {
        string contentEditable { get; set; }
    }

    public interface HTMLBody : IHTMLElement
    {
        object createControlRange();
    }

    public interface IHTMLImgElement
    {
        string src { get; set; }
    }

    public interface IHTMLControlRange
    {
        void add(object item);
        bool execCommand(string cmdID, bool showUI = false, object value = null);
    }

    public interface IHTMLEventObj
    {
        int keyCode { get; set; }
        bool ctrlKey { get; }
        object returnValue { get; set; }
    }

    public interface IHTMLWindow2
    {
        IHTMLEventObj @event { get; }
    }

    public interface IHTMLElementCollection : IEnumerable
    {
        int length { get; }
    }

    public interface IHTMLDocument2
    {
        IHTMLElement body { get; }
        IHTMLWindow2 parentWindow { get; }
        IHTMLElementCollection images { get; }
        bool execCommand(string cmdID, bool showUI = false, object value = null);
    }
}
