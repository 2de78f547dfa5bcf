/*
 * Relays frame-site event notifications to delegates, one delegate per event. Each public on…
 * method checks its own delegate field and, if one is attached, calls it with the event object it
 * received. Methods that return nothing do nothing when their delegate is null. Methods that
 * return bool pass back the delegate's result, or false when no delegate is attached. The internal
 * constructor sets every delegate field to null and the cookie field to 0, so until delegates are
 * assigned each call is a no-op that yields false where a value is expected. The attributes keep a
 * class interface from being generated for COM and mark the type hidden in the type library.
 */
namespace MSHTML {
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed partial class HTMLFrameSiteEvents2_SinkHelper {
        
        /// <summary>
        /// This is the shape of every method that returns nothing. The event object is passed to
        /// the delegate unchanged, and with no delegate attached the call returns without touching
        /// any state.
        /// </summary>
        public void ondragleave(MSHTML.IHTMLEventObj a) {
            if ((this.m_ondragleaveDelegate != null)) {
                this.m_ondragleaveDelegate(a);
            }
        }
        
        /// <summary>
        /// This is the shape of every method that returns bool. The delegate's own return value
        /// becomes the method's result, so the handler alone decides what the caller of this method
        /// receives.
        /// </summary>
        public bool ondrop(MSHTML.IHTMLEventObj a) {
            bool ret;
            // With no delegate attached, the result is default(bool), which is false. For example,
            // a drop arriving before any handler is assigned returns false, and it would still
            // return false after a handler is removed by setting the field back to null.
            if ((this.m_ondropDelegate == null)) {
                ret = default(bool);
            }
            else {
                // Nothing here catches exceptions, so anything the delegate throws propagates out
                // of this method to whoever invoked the event.
                ret = this.m_ondropDelegate(a);
            }
            // ret is assigned on both branches, so it never needs an initializer. Each branch's
            // value reaches the caller without further change.
            return ret;
        }
        
        /// <summary>
        /// onbeforecut, oncut, onbeforecopy, oncopy, onbeforepaste and onpaste each read a separate
        /// delegate field. Attaching a handler for a "before" notification does not attach one for
        /// the matching action, and the reverse is also true.
        /// </summary>
        public bool onbeforecut(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onbeforecutDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onbeforecutDelegate(a);
            }
            return ret;
        }
        
        public bool oncut(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_oncutDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_oncutDelegate(a);
            }
            return ret;
        }
        
        public bool onbeforecopy(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onbeforecopyDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onbeforecopyDelegate(a);
            }
            return ret;
        }
        
        public bool oncopy(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_oncopyDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_oncopyDelegate(a);
            }
            return ret;
        }
        
        public bool onbeforepaste(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onbeforepasteDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onbeforepasteDelegate(a);
            }
            return ret;
        }
        
        public bool onpaste(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onpasteDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onpasteDelegate(a);
            }
            return ret;
        }
        
        /// <summary>
        /// The context-menu notification follows the bool shape: a handler's result is returned as
        /// is, and with no handler attached the caller gets false.
        /// </summary>
        public bool oncontextmenu(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_oncontextmenuDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_oncontextmenuDelegate(a);
            }
            return ret;
        }
        
        /// <summary>
        /// The row, cell, ready-state, layout and page notifications from here on return nothing to
        /// the caller. Any outcome a handler produces must come from its side effects, such as
        /// acting on the event object it receives.
        /// </summary>
        public void onrowsdelete(MSHTML.IHTMLEventObj a) {
            if ((this.m_onrowsdeleteDelegate != null)) {
                this.m_onrowsdeleteDelegate(a);
            }
        }
        
        public void onrowsinserted(MSHTML.IHTMLEventObj a) {
            if ((this.m_onrowsinsertedDelegate != null)) {
                this.m_onrowsinsertedDelegate(a);
            }
        }
        
        public void oncellchange(MSHTML.IHTMLEventObj a) {
            if ((this.m_oncellchangeDelegate != null)) {
                this.m_oncellchangeDelegate(a);
            }
        }
        
        public void onreadystatechange(MSHTML.IHTMLEventObj a) {
            if ((this.m_onreadystatechangeDelegate != null)) {
                this.m_onreadystatechangeDelegate(a);
            }
        }
        
        public void onlayoutcomplete(MSHTML.IHTMLEventObj a) {
            if ((this.m_onlayoutcompleteDelegate != null)) {
                this.m_onlayoutcompleteDelegate(a);
            }
        }
        
        public void onpage(MSHTML.IHTMLEventObj a) {
            if ((this.m_onpageDelegate != null)) {
                this.m_onpageDelegate(a);
            }
        }
        
        /// <summary>
        /// Mouse enter and leave each have their own delegate. A handler attached to one is never
        /// called for the other.
        /// </summary>
        public void onmouseenter(MSHTML.IHTMLEventObj a) {
            if ((this.m_onmouseenterDelegate != null)) {
                this.m_onmouseenterDelegate(a);
            }
        }
        
        public void onmouseleave(MSHTML.IHTMLEventObj a) {
            if ((this.m_onmouseleaveDelegate != null)) {
                this.m_onmouseleaveDelegate(a);
            }
        }
        
        /// <summary>
        /// onactivate and ondeactivate return nothing, while their "before" counterparts below
        /// return the delegate's bool. Only the "before" notifications let a handler pass a result
        /// back through this class.
        /// </summary>
        public void onactivate(MSHTML.IHTMLEventObj a) {
            if ((this.m_onactivateDelegate != null)) {
                this.m_onactivateDelegate(a);
            }
        }
        
        public void ondeactivate(MSHTML.IHTMLEventObj a) {
            if ((this.m_ondeactivateDelegate != null)) {
                this.m_ondeactivateDelegate(a);
            }
        }
        
        /// <summary>
        /// When no handler is attached, both onbeforedeactivate and onbeforeactivate return false.
        /// </summary>
        public bool onbeforedeactivate(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onbeforedeactivateDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onbeforedeactivateDelegate(a);
            }
            return ret;
        }
        
        public bool onbeforeactivate(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onbeforeactivateDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onbeforeactivateDelegate(a);
            }
            return ret;
        }
        
        /// <summary>
        /// The focus-in and focus-out notifications are separate from onfocus and onblur further
        /// down. Each of the four reads its own delegate, so handling one pair does not cover the
        /// other.
        /// </summary>
        public void onfocusin(MSHTML.IHTMLEventObj a) {
            if ((this.m_onfocusinDelegate != null)) {
                this.m_onfocusinDelegate(a);
            }
        }
        
        public void onfocusout(MSHTML.IHTMLEventObj a) {
            if ((this.m_onfocusoutDelegate != null)) {
                this.m_onfocusoutDelegate(a);
            }
        }
        
        public void onmove(MSHTML.IHTMLEventObj a) {
            if ((this.m_onmoveDelegate != null)) {
                this.m_onmoveDelegate(a);
            }
        }
        
        /// <summary>
        /// oncontrolselect, onmovestart and onresizestart return the delegate's bool. The matching
        /// onmove, onmoveend and onresizeend notifications return nothing.
        /// </summary>
        public bool oncontrolselect(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_oncontrolselectDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_oncontrolselectDelegate(a);
            }
            return ret;
        }
        
        public bool onmovestart(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onmovestartDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onmovestartDelegate(a);
            }
            return ret;
        }
        
        /// <summary>
        /// The end of a move reads its own delegate, separate from onmovestart. A handler attached
        /// only to onmovestart is never invoked for this notification.
        /// </summary>
        public void onmoveend(MSHTML.IHTMLEventObj a) {
            if ((this.m_onmoveendDelegate != null)) {
                this.m_onmoveendDelegate(a);
            }
        }
        
        public bool onresizestart(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onresizestartDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onresizestartDelegate(a);
            }
            return ret;
        }
        
        public void onresizeend(MSHTML.IHTMLEventObj a) {
            if ((this.m_onresizeendDelegate != null)) {
                this.m_onresizeendDelegate(a);
            }
        }
        
        /// <summary>
        /// Mouse-wheel notifications follow the bool shape: false is returned whenever
        /// m_onmousewheelDelegate is null.
        /// </summary>
        public bool onmousewheel(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onmousewheelDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onmousewheelDelegate(a);
            }
            return ret;
        }
        
        /// <summary>
        /// onload returns nothing. A handler here can only react to the event and cannot supply a
        /// result through this method.
        /// </summary>
        public void onload(MSHTML.IHTMLEventObj a) {
            if ((this.m_onloadDelegate != null)) {
                this.m_onloadDelegate(a);
            }
        }
        
        /// <summary>
        /// onhelp, onclick, ondblclick and onkeypress all follow the bool shape. With no delegate
        /// attached, each one returns false.
        /// </summary>
        public bool onhelp(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onhelpDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onhelpDelegate(a);
            }
            return ret;
        }
        
        public bool onclick(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onclickDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onclickDelegate(a);
            }
            return ret;
        }
        
        public bool ondblclick(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_ondblclickDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_ondblclickDelegate(a);
            }
            return ret;
        }
        
        public bool onkeypress(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onkeypressDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onkeypressDelegate(a);
            }
            return ret;
        }
        
        /// <summary>
        /// Key-down and key-up return nothing, unlike onkeypress above. Of the three keyboard
        /// notifications, only onkeypress passes a handler's result back.
        /// </summary>
        public void onkeydown(MSHTML.IHTMLEventObj a) {
            if ((this.m_onkeydownDelegate != null)) {
                this.m_onkeydownDelegate(a);
            }
        }
        
        public void onkeyup(MSHTML.IHTMLEventObj a) {
            if ((this.m_onkeyupDelegate != null)) {
                this.m_onkeyupDelegate(a);
            }
        }
        
        /// <summary>
        /// The mouse out, over, move, down and up notifications from here return nothing. Each one
        /// simply forwards the event object when its delegate is set.
        /// </summary>
        public void onmouseout(MSHTML.IHTMLEventObj a) {
            if ((this.m_onmouseoutDelegate != null)) {
                this.m_onmouseoutDelegate(a);
            }
        }
        
        public void onmouseover(MSHTML.IHTMLEventObj a) {
            if ((this.m_onmouseoverDelegate != null)) {
                this.m_onmouseoverDelegate(a);
            }
        }
        
        public void onmousemove(MSHTML.IHTMLEventObj a) {
            if ((this.m_onmousemoveDelegate != null)) {
                this.m_onmousemoveDelegate(a);
            }
        }
        
        public void onmousedown(MSHTML.IHTMLEventObj a) {
            if ((this.m_onmousedownDelegate != null)) {
                this.m_onmousedownDelegate(a);
            }
        }
        
        public void onmouseup(MSHTML.IHTMLEventObj a) {
            if ((this.m_onmouseupDelegate != null)) {
                this.m_onmouseupDelegate(a);
            }
        }
        
        /// <summary>
        /// Selection start follows the bool shape. If m_onselectstartDelegate is null, the caller
        /// receives false.
        /// </summary>
        public bool onselectstart(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onselectstartDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onselectstartDelegate(a);
            }
            return ret;
        }
        
        /// <summary>
        /// Filter changes are forwarded without a result.
        /// </summary>
        public void onfilterchange(MSHTML.IHTMLEventObj a) {
            if ((this.m_onfilterchangeDelegate != null)) {
                this.m_onfilterchangeDelegate(a);
            }
        }
        
        /// <summary>
        /// Drag start returns the handler's bool. The drag family is split: ondrag, ondragenter and
        /// ondragover also return bool, while ondragend and ondragleave return nothing.
        /// </summary>
        public bool ondragstart(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_ondragstartDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_ondragstartDelegate(a);
            }
            return ret;
        }
        
        /// <summary>
        /// The update notifications are mixed. onbeforeupdate and onerrorupdate return the
        /// delegate's bool, while onafterupdate between them returns nothing.
        /// </summary>
        public bool onbeforeupdate(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onbeforeupdateDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onbeforeupdateDelegate(a);
            }
            return ret;
        }
        
        public void onafterupdate(MSHTML.IHTMLEventObj a) {
            if ((this.m_onafterupdateDelegate != null)) {
                this.m_onafterupdateDelegate(a);
            }
        }
        
        public bool onerrorupdate(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onerrorupdateDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onerrorupdateDelegate(a);
            }
            return ret;
        }
        
        /// <summary>
        /// onrowexit returns the delegate's bool, or false with no delegate. onrowenter, which
        /// follows, returns nothing.
        /// </summary>
        public bool onrowexit(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_onrowexitDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_onrowexitDelegate(a);
            }
            return ret;
        }
        
        public void onrowenter(MSHTML.IHTMLEventObj a) {
            if ((this.m_onrowenterDelegate != null)) {
                this.m_onrowenterDelegate(a);
            }
        }
        
        /// <summary>
        /// Dataset-changed, data-available and dataset-complete each forward the event object to
        /// their own delegate and return nothing.
        /// </summary>
        public void ondatasetchanged(MSHTML.IHTMLEventObj a) {
            if ((this.m_ondatasetchangedDelegate != null)) {
                this.m_ondatasetchangedDelegate(a);
            }
        }
        
        public void ondataavailable(MSHTML.IHTMLEventObj a) {
            if ((this.m_ondataavailableDelegate != null)) {
                this.m_ondataavailableDelegate(a);
            }
        }
        
        public void ondatasetcomplete(MSHTML.IHTMLEventObj a) {
            if ((this.m_ondatasetcompleteDelegate != null)) {
                this.m_ondatasetcompleteDelegate(a);
            }
        }
        
        /// <summary>
        /// Losing capture, property changes and scrolling are forwarded without a result.
        /// </summary>
        public void onlosecapture(MSHTML.IHTMLEventObj a) {
            if ((this.m_onlosecaptureDelegate != null)) {
                this.m_onlosecaptureDelegate(a);
            }
        }
        
        public void onpropertychange(MSHTML.IHTMLEventObj a) {
            if ((this.m_onpropertychangeDelegate != null)) {
                this.m_onpropertychangeDelegate(a);
            }
        }
        
        public void onscroll(MSHTML.IHTMLEventObj a) {
            if ((this.m_onscrollDelegate != null)) {
                this.m_onscrollDelegate(a);
            }
        }
        
        /// <summary>
        /// onfocus and onblur use separate delegates from onfocusin and onfocusout above.
        /// </summary>
        public void onfocus(MSHTML.IHTMLEventObj a) {
            if ((this.m_onfocusDelegate != null)) {
                this.m_onfocusDelegate(a);
            }
        }
        
        public void onblur(MSHTML.IHTMLEventObj a) {
            if ((this.m_onblurDelegate != null)) {
                this.m_onblurDelegate(a);
            }
        }
        
        /// <summary>
        /// Resize notifications forward the event object and return nothing. This is different from
        /// onresizestart, which returns a bool.
        /// </summary>
        public void onresize(MSHTML.IHTMLEventObj a) {
            if ((this.m_onresizeDelegate != null)) {
                this.m_onresizeDelegate(a);
            }
        }
        
        /// <summary>
        /// Like the other bool methods, ondrag returns false when no handler is attached. For
        /// example, with only m_ondragendDelegate set, ondrag returns false while ondragend still
        /// calls its handler.
        /// </summary>
        public bool ondrag(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_ondragDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_ondragDelegate(a);
            }
            return ret;
        }
        
        public void ondragend(MSHTML.IHTMLEventObj a) {
            if ((this.m_ondragendDelegate != null)) {
                this.m_ondragendDelegate(a);
            }
        }
        
        /// <summary>
        /// ondragenter and ondragover return whatever their handlers return, so each can produce a
        /// different result for the same drag.
        /// </summary>
        public bool ondragenter(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_ondragenterDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_ondragenterDelegate(a);
            }
            return ret;
        }
        
        public bool ondragover(MSHTML.IHTMLEventObj a) {
            bool ret;
            if ((this.m_ondragoverDelegate == null)) {
                ret = default(bool);
            }
            else {
                ret = this.m_ondragoverDelegate(a);
            }
            return ret;
        }
        
        /// <summary>
        /// The constructor is internal, so only code in the same assembly can create an instance.
        /// </summary>
        internal HTMLFrameSiteEvents2_SinkHelper() {
            // m_dwCookie starts at 0. None of the event methods above read or write it.
            this.m_dwCookie = 0;
            // Every delegate field starts null, so each event method takes its no-delegate branch
            // until a delegate is assigned. Void methods return at once and bool methods return
            // false. These assignments match the runtime's default field values, so the starting
            // state would be the same without them.
            this.m_ondragleaveDelegate = null;
            this.m_ondropDelegate = null;
            this.m_onbeforecutDelegate = null;
            this.m_oncutDelegate = null;
            this.m_onbeforecopyDelegate = null;
            this.m_oncopyDelegate = null;
            this.m_onbeforepasteDelegate = null;
            this.m_onpasteDelegate = null;
            this.m_oncontextmenuDelegate = null;
            this.m_onrowsdeleteDelegate = null;
            this.m_onrowsinsertedDelegate = null;
            this.m_oncellchangeDelegate = null;
            this.m_onreadystatechangeDelegate = null;
            this.m_onlayoutcompleteDelegate = null;
            this.m_onpageDelegate = null;
            this.m_onmouseenterDelegate = null;
            this.m_onmouseleaveDelegate = null;
            this.m_onactivateDelegate = null;
            this.m_ondeactivateDelegate = null;
            this.m_onbeforedeactivateDelegate = null;
            this.m_onbeforeactivateDelegate = null;
            this.m_onfocusinDelegate = null;
            this.m_onfocusoutDelegate = null;
            this.m_onmoveDelegate = null;
            this.m_oncontrolselectDelegate = null;
            this.m_onmovestartDelegate = null;
            this.m_onmoveendDelegate = null;
            this.m_onresizestartDelegate = null;
            this.m_onresizeendDelegate = null;
            this.m_onmousewheelDelegate = null;
            this.m_onloadDelegate = null;
            this.m_onhelpDelegate = null;
            this.m_onclickDelegate = null;
            this.m_ondblclickDelegate = null;
            this.m_onkeypressDelegate = null;
            this.m_onkeydownDelegate = null;
            this.m_onkeyupDelegate = null;
            this.m_onmouseoutDelegate = null;
            this.m_onmouseoverDelegate = null;
            this.m_onmousemoveDelegate = null;
            this.m_onmousedownDelegate = null;
            this.m_onmouseupDelegate = null;
            this.m_onselectstartDelegate = null;
            this.m_onfilterchangeDelegate = null;
            this.m_ondragstartDelegate = null;
            this.m_onbeforeupdateDelegate = null;
            this.m_onafterupdateDelegate = null;
            this.m_onerrorupdateDelegate = null;
            this.m_onrowexitDelegate = null;
            this.m_onrowenterDelegate = null;
            this.m_ondatasetchangedDelegate = null;
            this.m_ondataavailableDelegate = null;
            this.m_ondatasetcompleteDelegate = null;
            this.m_onlosecaptureDelegate = null;
            this.m_onpropertychangeDelegate = null;
            this.m_onscrollDelegate = null;
            this.m_onfocusDelegate = null;
            this.m_onblurDelegate = null;
            this.m_onresizeDelegate = null;
            this.m_ondragDelegate = null;
            this.m_ondragendDelegate = null;
            this.m_ondragenterDelegate = null;
            // This is the last delegate reset. After the constructor finishes, an instance has no
            // handlers attached and reports false for every bool notification.
            this.m_ondragoverDelegate = null;
        }
    }
}
