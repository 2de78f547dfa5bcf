/*
 * Hands each event it receives, as an IHTMLEventObj, to the delegate field of the same name, so
 * code holding this object reacts to events by assigning those fields. Methods returning void
 * invoke the delegate when one is set and otherwise do nothing. Methods returning bool give back
 * the delegate's result, or false when no delegate is set, because the && stops before the call.
 * The internal constructor starts the object with m_dwCookie at 0 and every delegate field null,
 * so an event is ignored or answered with false until its field is assigned.
 */
using System.Runtime.InteropServices;

namespace MSHTML
{
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed partial class HTMLInputTextElementEvents2_SinkHelper
	{
		/// <summary>
		/// The delegate receives the same event object a that was passed in; when m_onloadDelegate
		/// is null the call returns at once without throwing, and the caller gets nothing back
		/// either way.
		/// </summary>
		public void onload(IHTMLEventObj a)
		{
			if (this.m_onloadDelegate != null)
			{
				this.m_onloadDelegate(a);
				return;
			}
		}

		/// <summary>
		/// Same forwarding as onload; only the field read differs, so reassigning m_onerrorDelegate
		/// between events changes which handler runs next.
		/// </summary>
		public void onerror(IHTMLEventObj a)
		{
			if (this.m_onerrorDelegate != null)
			{
				this.m_onerrorDelegate(a);
				return;
			}
		}

		public void onabort(IHTMLEventObj a)
		{
			if (this.m_onabortDelegate != null)
			{
				this.m_onabortDelegate(a);
				return;
			}
		}

		/// <summary>
		/// A void handler, unlike ondragenter and ondragover further down, which report a bool.
		/// </summary>
		public void ondragleave(IHTMLEventObj a)
		{
			if (this.m_ondragleaveDelegate != null)
			{
				this.m_ondragleaveDelegate(a);
				return;
			}
		}

		/// <summary>
		/// The bool is the delegate's own answer: with no delegate the result is false without any
		/// call, and with a delegate that returns true the result is true, passed back unchanged.
		/// </summary>
		public bool ondrop(IHTMLEventObj a)
		{
			// The null test has to stay on the left: && evaluates left to right and skips the call
			// when it is false, so swapping the operands would invoke a null delegate and throw
			// NullReferenceException.
			return this.m_ondropDelegate != null && this.m_ondropDelegate(a);
		}

		/// <summary>
		/// Each of the before/after clipboard pairs below is split into separate fields, so a
		/// handler set for oncut does not also answer onbeforecut.
		/// </summary>
		public bool onbeforecut(IHTMLEventObj a)
		{
			return this.m_onbeforecutDelegate != null && this.m_onbeforecutDelegate(a);
		}

		public bool oncut(IHTMLEventObj a)
		{
			return this.m_oncutDelegate != null && this.m_oncutDelegate(a);
		}

		public bool onbeforecopy(IHTMLEventObj a)
		{
			return this.m_onbeforecopyDelegate != null && this.m_onbeforecopyDelegate(a);
		}

		public bool oncopy(IHTMLEventObj a)
		{
			return this.m_oncopyDelegate != null && this.m_oncopyDelegate(a);
		}

		public bool onbeforepaste(IHTMLEventObj a)
		{
			return this.m_onbeforepasteDelegate != null && this.m_onbeforepasteDelegate(a);
		}

		public bool onpaste(IHTMLEventObj a)
		{
			return this.m_onpasteDelegate != null && this.m_onpasteDelegate(a);
		}

		/// <summary>
		/// With no delegate assigned this returns false; only a delegate that returns true makes
		/// the caller see true.
		/// </summary>
		public bool oncontextmenu(IHTMLEventObj a)
		{
			return this.m_oncontextmenuDelegate != null && this.m_oncontextmenuDelegate(a);
		}

		public void onrowsdelete(IHTMLEventObj a)
		{
			if (this.m_onrowsdeleteDelegate != null)
			{
				this.m_onrowsdeleteDelegate(a);
				return;
			}
		}

		public void onrowsinserted(IHTMLEventObj a)
		{
			if (this.m_onrowsinsertedDelegate != null)
			{
				this.m_onrowsinsertedDelegate(a);
				return;
			}
		}

		public void oncellchange(IHTMLEventObj a)
		{
			if (this.m_oncellchangeDelegate != null)
			{
				this.m_oncellchangeDelegate(a);
				return;
			}
		}

		/// <summary>
		/// Void, so whatever the assigned delegate does, nothing is reported back to the caller of
		/// onreadystatechange.
		/// </summary>
		public void onreadystatechange(IHTMLEventObj a)
		{
			if (this.m_onreadystatechangeDelegate != null)
			{
				this.m_onreadystatechangeDelegate(a);
				return;
			}
		}

		public void onlayoutcomplete(IHTMLEventObj a)
		{
			if (this.m_onlayoutcompleteDelegate != null)
			{
				this.m_onlayoutcompleteDelegate(a);
				return;
			}
		}

		public void onpage(IHTMLEventObj a)
		{
			if (this.m_onpageDelegate != null)
			{
				this.m_onpageDelegate(a);
				return;
			}
		}

		public void onmouseenter(IHTMLEventObj a)
		{
			if (this.m_onmouseenterDelegate != null)
			{
				this.m_onmouseenterDelegate(a);
				return;
			}
		}

		public void onmouseleave(IHTMLEventObj a)
		{
			if (this.m_onmouseleaveDelegate != null)
			{
				this.m_onmouseleaveDelegate(a);
				return;
			}
		}

		public void onactivate(IHTMLEventObj a)
		{
			if (this.m_onactivateDelegate != null)
			{
				this.m_onactivateDelegate(a);
				return;
			}
		}

		public void ondeactivate(IHTMLEventObj a)
		{
			if (this.m_ondeactivateDelegate != null)
			{
				this.m_ondeactivateDelegate(a);
				return;
			}
		}

		/// <summary>
		/// onbeforedeactivate and onbeforeactivate answer with a bool, while onactivate and
		/// ondeactivate above are void; each pair member reads its own field.
		/// </summary>
		public bool onbeforedeactivate(IHTMLEventObj a)
		{
			return this.m_onbeforedeactivateDelegate != null && this.m_onbeforedeactivateDelegate(a);
		}

		public bool onbeforeactivate(IHTMLEventObj a)
		{
			return this.m_onbeforeactivateDelegate != null && this.m_onbeforeactivateDelegate(a);
		}

		public void onfocusin(IHTMLEventObj a)
		{
			if (this.m_onfocusinDelegate != null)
			{
				this.m_onfocusinDelegate(a);
				return;
			}
		}

		public void onfocusout(IHTMLEventObj a)
		{
			if (this.m_onfocusoutDelegate != null)
			{
				this.m_onfocusoutDelegate(a);
				return;
			}
		}

		public void onmove(IHTMLEventObj a)
		{
			if (this.m_onmoveDelegate != null)
			{
				this.m_onmoveDelegate(a);
				return;
			}
		}

		/// <summary>
		/// Same bool pattern as ondrop: false when m_oncontrolselectDelegate is null, otherwise the
		/// delegate's result.
		/// </summary>
		public bool oncontrolselect(IHTMLEventObj a)
		{
			return this.m_oncontrolselectDelegate != null && this.m_oncontrolselectDelegate(a);
		}

		public bool onmovestart(IHTMLEventObj a)
		{
			return this.m_onmovestartDelegate != null && this.m_onmovestartDelegate(a);
		}

		public void onmoveend(IHTMLEventObj a)
		{
			if (this.m_onmoveendDelegate != null)
			{
				this.m_onmoveendDelegate(a);
				return;
			}
		}

		/// <summary>
		/// onresizestart returns a bool but onresizeend below is void, matching the split between
		/// onmovestart and onmoveend.
		/// </summary>
		public bool onresizestart(IHTMLEventObj a)
		{
			return this.m_onresizestartDelegate != null && this.m_onresizestartDelegate(a);
		}

		public void onresizeend(IHTMLEventObj a)
		{
			if (this.m_onresizeendDelegate != null)
			{
				this.m_onresizeendDelegate(a);
				return;
			}
		}

		/// <summary>
		/// Answers false whenever no wheel handler is assigned, since the delegate is never called
		/// in that case.
		/// </summary>
		public bool onmousewheel(IHTMLEventObj a)
		{
			return this.m_onmousewheelDelegate != null && this.m_onmousewheelDelegate(a);
		}

		/// <summary>
		/// onchange reports a bool while onselect, just below, does not; a delegate assigned to one
		/// field never handles the other.
		/// </summary>
		public bool onchange(IHTMLEventObj a)
		{
			return this.m_onchangeDelegate != null && this.m_onchangeDelegate(a);
		}

		public void onselect(IHTMLEventObj a)
		{
			if (this.m_onselectDelegate != null)
			{
				this.m_onselectDelegate(a);
				return;
			}
		}

		public bool onhelp(IHTMLEventObj a)
		{
			return this.m_onhelpDelegate != null && this.m_onhelpDelegate(a);
		}

		/// <summary>
		/// A click is answered with false until m_onclickDelegate is set; after that the delegate's
		/// own result is returned.
		/// </summary>
		public bool onclick(IHTMLEventObj a)
		{
			return this.m_onclickDelegate != null && this.m_onclickDelegate(a);
		}

		public bool ondblclick(IHTMLEventObj a)
		{
			return this.m_ondblclickDelegate != null && this.m_ondblclickDelegate(a);
		}

		/// <summary>
		/// onkeypress is the only keyboard method here that returns a bool; onkeydown and onkeyup
		/// are void.
		/// </summary>
		public bool onkeypress(IHTMLEventObj a)
		{
			return this.m_onkeypressDelegate != null && this.m_onkeypressDelegate(a);
		}

		public void onkeydown(IHTMLEventObj a)
		{
			if (this.m_onkeydownDelegate != null)
			{
				this.m_onkeydownDelegate(a);
				return;
			}
		}

		public void onkeyup(IHTMLEventObj a)
		{
			if (this.m_onkeyupDelegate != null)
			{
				this.m_onkeyupDelegate(a);
				return;
			}
		}

		/// <summary>
		/// The mouse movement methods from here to onmouseup all use the void pattern and only run
		/// their delegate when one is set.
		/// </summary>
		public void onmouseout(IHTMLEventObj a)
		{
			if (this.m_onmouseoutDelegate != null)
			{
				this.m_onmouseoutDelegate(a);
				return;
			}
		}

		public void onmouseover(IHTMLEventObj a)
		{
			if (this.m_onmouseoverDelegate != null)
			{
				this.m_onmouseoverDelegate(a);
				return;
			}
		}

		public void onmousemove(IHTMLEventObj a)
		{
			if (this.m_onmousemoveDelegate != null)
			{
				this.m_onmousemoveDelegate(a);
				return;
			}
		}

		public void onmousedown(IHTMLEventObj a)
		{
			if (this.m_onmousedownDelegate != null)
			{
				this.m_onmousedownDelegate(a);
				return;
			}
		}

		public void onmouseup(IHTMLEventObj a)
		{
			if (this.m_onmouseupDelegate != null)
			{
				this.m_onmouseupDelegate(a);
				return;
			}
		}

		/// <summary>
		/// Bool pattern again: false with no delegate, otherwise whatever m_onselectstartDelegate
		/// returns.
		/// </summary>
		public bool onselectstart(IHTMLEventObj a)
		{
			return this.m_onselectstartDelegate != null && this.m_onselectstartDelegate(a);
		}

		public void onfilterchange(IHTMLEventObj a)
		{
			if (this.m_onfilterchangeDelegate != null)
			{
				this.m_onfilterchangeDelegate(a);
				return;
			}
		}

		public bool ondragstart(IHTMLEventObj a)
		{
			return this.m_ondragstartDelegate != null && this.m_ondragstartDelegate(a);
		}

		public bool onbeforeupdate(IHTMLEventObj a)
		{
			return this.m_onbeforeupdateDelegate != null && this.m_onbeforeupdateDelegate(a);
		}

		public void onafterupdate(IHTMLEventObj a)
		{
			if (this.m_onafterupdateDelegate != null)
			{
				this.m_onafterupdateDelegate(a);
				return;
			}
		}

		/// <summary>
		/// onerrorupdate returns a bool, unlike onerror near the top, and the two read separate
		/// fields.
		/// </summary>
		public bool onerrorupdate(IHTMLEventObj a)
		{
			return this.m_onerrorupdateDelegate != null && this.m_onerrorupdateDelegate(a);
		}

		/// <summary>
		/// onrowexit returns the delegate's bool, while onrowenter below is void.
		/// </summary>
		public bool onrowexit(IHTMLEventObj a)
		{
			return this.m_onrowexitDelegate != null && this.m_onrowexitDelegate(a);
		}

		public void onrowenter(IHTMLEventObj a)
		{
			if (this.m_onrowenterDelegate != null)
			{
				this.m_onrowenterDelegate(a);
				return;
			}
		}

		/// <summary>
		/// The three data set methods that follow all use the void pattern, each with its own
		/// field.
		/// </summary>
		public void ondatasetchanged(IHTMLEventObj a)
		{
			if (this.m_ondatasetchangedDelegate != null)
			{
				this.m_ondatasetchangedDelegate(a);
				return;
			}
		}

		public void ondataavailable(IHTMLEventObj a)
		{
			if (this.m_ondataavailableDelegate != null)
			{
				this.m_ondataavailableDelegate(a);
				return;
			}
		}

		public void ondatasetcomplete(IHTMLEventObj a)
		{
			if (this.m_ondatasetcompleteDelegate != null)
			{
				this.m_ondatasetcompleteDelegate(a);
				return;
			}
		}

		public void onlosecapture(IHTMLEventObj a)
		{
			if (this.m_onlosecaptureDelegate != null)
			{
				this.m_onlosecaptureDelegate(a);
				return;
			}
		}

		/// <summary>
		/// Invoked once per call; a delegate that needs to know which property changed must read it
		/// from the event object a.
		/// </summary>
		public void onpropertychange(IHTMLEventObj a)
		{
			if (this.m_onpropertychangeDelegate != null)
			{
				this.m_onpropertychangeDelegate(a);
				return;
			}
		}

		public void onscroll(IHTMLEventObj a)
		{
			if (this.m_onscrollDelegate != null)
			{
				this.m_onscrollDelegate(a);
				return;
			}
		}

		public void onfocus(IHTMLEventObj a)
		{
			if (this.m_onfocusDelegate != null)
			{
				this.m_onfocusDelegate(a);
				return;
			}
		}

		public void onblur(IHTMLEventObj a)
		{
			if (this.m_onblurDelegate != null)
			{
				this.m_onblurDelegate(a);
				return;
			}
		}

		public void onresize(IHTMLEventObj a)
		{
			if (this.m_onresizeDelegate != null)
			{
				this.m_onresizeDelegate(a);
				return;
			}
		}

		/// <summary>
		/// Returns false when m_ondragDelegate is unset, so a caller reading the result cannot tell
		/// that case apart from a delegate that returned false.
		/// </summary>
		public bool ondrag(IHTMLEventObj a)
		{
			return this.m_ondragDelegate != null && this.m_ondragDelegate(a);
		}

		public void ondragend(IHTMLEventObj a)
		{
			if (this.m_ondragendDelegate != null)
			{
				this.m_ondragendDelegate(a);
				return;
			}
		}

		public bool ondragenter(IHTMLEventObj a)
		{
			return this.m_ondragenterDelegate != null && this.m_ondragenterDelegate(a);
		}

		/// <summary>
		/// Bool pattern: false with no delegate, otherwise the result of m_ondragoverDelegate.
		/// </summary>
		public bool ondragover(IHTMLEventObj a)
		{
			return this.m_ondragoverDelegate != null && this.m_ondragoverDelegate(a);
		}

		/// <summary>
		/// Internal, so only code in the same assembly can create a helper; a new helper has
		/// m_dwCookie at 0 and every delegate field null, as the assignments below set.
		/// </summary>
		internal HTMLInputTextElementEvents2_SinkHelper()
		{
			// m_dwCookie starts at 0 and is not read anywhere in the methods above.
			this.m_dwCookie = 0;
			// The delegate fields would already be null by default in the runtime; these
			// assignments state the starting state explicitly, one per event method, and their
			// order has no effect on the result.
			this.m_onloadDelegate = null;
			this.m_onerrorDelegate = null;
			this.m_onabortDelegate = null;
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
			this.m_onchangeDelegate = null;
			this.m_onselectDelegate = null;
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
			// Once the constructor returns, no event reaches outside code until the matching
			// delegate field is assigned.
			this.m_ondragoverDelegate = null;
		}
	}
}
