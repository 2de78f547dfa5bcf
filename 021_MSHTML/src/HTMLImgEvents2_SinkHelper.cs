/*
 * Receives image-element events through the MSHTML.HTMLImgEvents2 interface and forwards each one
 * to its own delegate field, so managed code only has to handle the events it cares about. Every
 * method checks its delegate for null and, if one is set, calls it with the incoming
 * IHTMLEventObj. The methods share no other state and can be called in any order. Void methods do
 * nothing when no delegate is set, and bool methods return the delegate's result, or false when
 * none is assigned. ClassInterfaceType.None stops COM from generating a class interface, so COM
 * callers reach the object only through the interfaces it implements, and FHidden marks the type
 * as hidden in the type library.
 */
namespace MSHTML
{
   [ System.Runtime.InteropServices.ClassInterface( System.Runtime.InteropServices.ClassInterfaceType.None ) ]
   [ System.Runtime.InteropServices.TypeLibType( System.Runtime.InteropServices.TypeLibTypeFlags.FHidden ) ]
   public sealed partial class HTMLImgEvents2_SinkHelper : MSHTML.HTMLImgEvents2
   {
      //- Methods
      public void onabort( IHTMLEventObj a )
      {
         // The null test means a sink with no abort handler takes the call and returns at once,
         // instead of throwing NullReferenceException back into the COM call by invoking an
         // unassigned delegate.
         if ( m_onabortDelegate != null )
            m_onabortDelegate( a );
      }
      /// <summary>
      /// Void events like this one return nothing to COM, so the caller sees the same outcome
      /// whether a handler ran or not.
      /// </summary>
      public void ondragleave( IHTMLEventObj a )
      {
         if ( m_ondragleaveDelegate != null )
            m_ondragleaveDelegate( a );
      }
      public bool ondrop( IHTMLEventObj a )
      {
         // Bool events return whatever the delegate returns. With m_ondropDelegate unset, ondrop
         // returns false without running any code, so the caller always gets a defined value.
         return ( m_ondropDelegate != null ) ? m_ondropDelegate( a ) : false;
      }
      /// <summary>
      /// The clipboard events from onbeforecut through onpaste use the same null-then-invoke
      /// pattern, and each has its own delegate field, so assigning m_oncutDelegate has no effect
      /// on oncopy or onpaste.
      /// </summary>
      public bool onbeforecut( IHTMLEventObj a )
      {
         return ( m_onbeforecutDelegate != null ) ? m_onbeforecutDelegate( a ) : false;
      }
      public bool oncut( IHTMLEventObj a )
      {
         return ( m_oncutDelegate != null ) ? m_oncutDelegate( a ) : false;
      }
      public bool onbeforecopy( IHTMLEventObj a )
      {
         return ( m_onbeforecopyDelegate != null ) ? m_onbeforecopyDelegate( a ) : false;
      }
      public bool oncopy( IHTMLEventObj a )
      {
         return ( m_oncopyDelegate != null ) ? m_oncopyDelegate( a ) : false;
      }
      public bool onbeforepaste( IHTMLEventObj a )
      {
         return ( m_onbeforepasteDelegate != null ) ? m_onbeforepasteDelegate( a ) : false;
      }
      public bool onpaste( IHTMLEventObj a )
      {
         return ( m_onpasteDelegate != null ) ? m_onpasteDelegate( a ) : false;
      }
      public bool oncontextmenu( IHTMLEventObj a )
      {
         return ( m_oncontextmenuDelegate != null ) ? m_oncontextmenuDelegate( a ) : false;
      }
      public void onrowsdelete( IHTMLEventObj a )
      {
         if ( m_onrowsdeleteDelegate != null )
            m_onrowsdeleteDelegate( a );
      }
      public void onrowsinserted( IHTMLEventObj a )
      {
         if ( m_onrowsinsertedDelegate != null )
            m_onrowsinsertedDelegate( a );
      }
      public void oncellchange( IHTMLEventObj a )
      {
         if ( m_oncellchangeDelegate != null )
            m_oncellchangeDelegate( a );
      }
      /// <summary>
      /// The handler receives exactly the IHTMLEventObj that COM passed in, with nothing added or
      /// filtered by the sink.
      /// </summary>
      public void onreadystatechange( IHTMLEventObj a )
      {
         if ( m_onreadystatechangeDelegate != null )
            m_onreadystatechangeDelegate( a );
      }
      public void onlayoutcomplete( IHTMLEventObj a )
      {
         if ( m_onlayoutcompleteDelegate != null )
            m_onlayoutcompleteDelegate( a );
      }
      public void onpage( IHTMLEventObj a )
      {
         if ( m_onpageDelegate != null )
            m_onpageDelegate( a );
      }
      public void onmouseenter( IHTMLEventObj a )
      {
         if ( m_onmouseenterDelegate != null )
            m_onmouseenterDelegate( a );
      }
      public void onmouseleave( IHTMLEventObj a )
      {
         if ( m_onmouseleaveDelegate != null )
            m_onmouseleaveDelegate( a );
      }
      public void onactivate( IHTMLEventObj a )
      {
         if ( m_onactivateDelegate != null )
            m_onactivateDelegate( a );
      }
      public void ondeactivate( IHTMLEventObj a )
      {
         if ( m_ondeactivateDelegate != null )
            m_ondeactivateDelegate( a );
      }
      /// <summary>
      /// onbeforedeactivate returns a bool while its pair ondeactivate returns nothing, so only the
      /// before-event can pass a handler result back to COM.
      /// </summary>
      public bool onbeforedeactivate( IHTMLEventObj a )
      {
         return ( m_onbeforedeactivateDelegate != null ) ? m_onbeforedeactivateDelegate( a ) : false;
      }
      public bool onbeforeactivate( IHTMLEventObj a )
      {
         return ( m_onbeforeactivateDelegate != null ) ? m_onbeforeactivateDelegate( a ) : false;
      }
      public void onfocusin( IHTMLEventObj a )
      {
         if ( m_onfocusinDelegate != null )
            m_onfocusinDelegate( a );
      }
      public void onfocusout( IHTMLEventObj a )
      {
         if ( m_onfocusoutDelegate != null )
            m_onfocusoutDelegate( a );
      }
      public void onmove( IHTMLEventObj a )
      {
         if ( m_onmoveDelegate != null )
            m_onmoveDelegate( a );
      }
      /// <summary>
      /// oncontrolselect, onmovestart and onresizestart return the handler's result, while the
      /// matching end events onmoveend and onresizeend are void; only the start events can pass a
      /// result back.
      /// </summary>
      public bool oncontrolselect( IHTMLEventObj a )
      {
         return ( m_oncontrolselectDelegate != null ) ? m_oncontrolselectDelegate( a ) : false;
      }
      public bool onmovestart( IHTMLEventObj a )
      {
         return ( m_onmovestartDelegate != null ) ? m_onmovestartDelegate( a ) : false;
      }
      public void onmoveend( IHTMLEventObj a )
      {
         if ( m_onmoveendDelegate != null )
            m_onmoveendDelegate( a );
      }
      public bool onresizestart( IHTMLEventObj a )
      {
         return ( m_onresizestartDelegate != null ) ? m_onresizestartDelegate( a ) : false;
      }
      public void onresizeend( IHTMLEventObj a )
      {
         if ( m_onresizeendDelegate != null )
            m_onresizeendDelegate( a );
      }
      /// <summary>
      /// onmousewheel returns the handler's bool, while onmousemove and the mouse button events
      /// further down are void.
      /// </summary>
      public bool onmousewheel( IHTMLEventObj a )
      {
         return ( m_onmousewheelDelegate != null ) ? m_onmousewheelDelegate( a ) : false;
      }
      /// <summary>
      /// onload and onerror are plain notifications: the call returns nothing whether or not a
      /// handler is set.
      /// </summary>
      public void onload( IHTMLEventObj a )
      {
         if ( m_onloadDelegate != null )
            m_onloadDelegate( a );
      }
      public void onerror( IHTMLEventObj a )
      {
         if ( m_onerrorDelegate != null )
            m_onerrorDelegate( a );
      }
      public bool onhelp( IHTMLEventObj a )
      {
         return ( m_onhelpDelegate != null ) ? m_onhelpDelegate( a ) : false;
      }
      /// <summary>
      /// For onclick, a handler that returns true sends true back to COM. With no handler the
      /// result is false, the same as a handler that returns false, so the caller cannot tell the
      /// two cases apart.
      /// </summary>
      public bool onclick( IHTMLEventObj a )
      {
         return ( m_onclickDelegate != null ) ? m_onclickDelegate( a ) : false;
      }
      public bool ondblclick( IHTMLEventObj a )
      {
         return ( m_ondblclickDelegate != null ) ? m_ondblclickDelegate( a ) : false;
      }
      public bool onkeypress( IHTMLEventObj a )
      {
         return ( m_onkeypressDelegate != null ) ? m_onkeypressDelegate( a ) : false;
      }
      /// <summary>
      /// onkeydown and onkeyup are void, unlike onkeypress just above, so their handlers pass no
      /// result back to the caller.
      /// </summary>
      public void onkeydown( IHTMLEventObj a )
      {
         if ( m_onkeydownDelegate != null )
            m_onkeydownDelegate( a );
      }
      public void onkeyup( IHTMLEventObj a )
      {
         if ( m_onkeyupDelegate != null )
            m_onkeyupDelegate( a );
      }
      public void onmouseout( IHTMLEventObj a )
      {
         if ( m_onmouseoutDelegate != null )
            m_onmouseoutDelegate( a );
      }
      public void onmouseover( IHTMLEventObj a )
      {
         if ( m_onmouseoverDelegate != null )
            m_onmouseoverDelegate( a );
      }
      public void onmousemove( IHTMLEventObj a )
      {
         if ( m_onmousemoveDelegate != null )
            m_onmousemoveDelegate( a );
      }
      public void onmousedown( IHTMLEventObj a )
      {
         if ( m_onmousedownDelegate != null )
            m_onmousedownDelegate( a );
      }
      public void onmouseup( IHTMLEventObj a )
      {
         if ( m_onmouseupDelegate != null )
            m_onmouseupDelegate( a );
      }
      /// <summary>
      /// onselectstart and ondragstart return the handler's result; onfilterchange between them is
      /// void.
      /// </summary>
      public bool onselectstart( IHTMLEventObj a )
      {
         return ( m_onselectstartDelegate != null ) ? m_onselectstartDelegate( a ) : false;
      }
      public void onfilterchange( IHTMLEventObj a )
      {
         if ( m_onfilterchangeDelegate != null )
            m_onfilterchangeDelegate( a );
      }
      public bool ondragstart( IHTMLEventObj a )
      {
         return ( m_ondragstartDelegate != null ) ? m_ondragstartDelegate( a ) : false;
      }
      public bool onbeforeupdate( IHTMLEventObj a )
      {
         return ( m_onbeforeupdateDelegate != null ) ? m_onbeforeupdateDelegate( a ) : false;
      }
      public void onafterupdate( IHTMLEventObj a )
      {
         if ( m_onafterupdateDelegate != null )
            m_onafterupdateDelegate( a );
      }
      /// <summary>
      /// onerrorupdate and onrowexit return the handler's result, while onrowenter and the dataset
      /// events after them are void.
      /// </summary>
      public bool onerrorupdate( IHTMLEventObj a )
      {
         return ( m_onerrorupdateDelegate != null ) ? m_onerrorupdateDelegate( a ) : false;
      }
      public bool onrowexit( IHTMLEventObj a )
      {
         return ( m_onrowexitDelegate != null ) ? m_onrowexitDelegate( a ) : false;
      }
      public void onrowenter( IHTMLEventObj a )
      {
         if ( m_onrowenterDelegate != null )
            m_onrowenterDelegate( a );
      }
      public void ondatasetchanged( IHTMLEventObj a )
      {
         if ( m_ondatasetchangedDelegate != null )
            m_ondatasetchangedDelegate( a );
      }
      public void ondataavailable( IHTMLEventObj a )
      {
         if ( m_ondataavailableDelegate != null )
            m_ondataavailableDelegate( a );
      }
      public void ondatasetcomplete( IHTMLEventObj a )
      {
         if ( m_ondatasetcompleteDelegate != null )
            m_ondatasetcompleteDelegate( a );
      }
      public void onlosecapture( IHTMLEventObj a )
      {
         if ( m_onlosecaptureDelegate != null )
            m_onlosecaptureDelegate( a );
      }
      public void onpropertychange( IHTMLEventObj a )
      {
         if ( m_onpropertychangeDelegate != null )
            m_onpropertychangeDelegate( a );
      }
      public void onscroll( IHTMLEventObj a )
      {
         if ( m_onscrollDelegate != null )
            m_onscrollDelegate( a );
      }
      public void onfocus( IHTMLEventObj a )
      {
         if ( m_onfocusDelegate != null )
            m_onfocusDelegate( a );
      }
      public void onblur( IHTMLEventObj a )
      {
         if ( m_onblurDelegate != null )
            m_onblurDelegate( a );
      }
      public void onresize( IHTMLEventObj a )
      {
         if ( m_onresizeDelegate != null )
            m_onresizeDelegate( a );
      }
      /// <summary>
      /// ondrag, ondragenter and ondragover return the handler's result, but ondragend and
      /// ondragleave are void.
      /// </summary>
      public bool ondrag( IHTMLEventObj a )
      {
         return ( m_ondragDelegate != null ) ? m_ondragDelegate( a ) : false;
      }
      public void ondragend( IHTMLEventObj a )
      {
         if ( m_ondragendDelegate != null )
            m_ondragendDelegate( a );
      }
      public bool ondragenter( IHTMLEventObj a )
      {
         return ( m_ondragenterDelegate != null ) ? m_ondragenterDelegate( a ) : false;
      }
      /// <summary>
      /// ondragover is the last interface method; like every bool event here, it returns false when
      /// its delegate is null.
      /// </summary>
      public bool ondragover( IHTMLEventObj a )
      {
         return ( m_ondragoverDelegate != null ) ? m_ondragoverDelegate( a ) : false;
      }
      
      //- Constructors
      internal HTMLImgEvents2_SinkHelper( ) 
      {
         // m_dwCookie starts at 0; none of the event methods in this class read it.
         m_dwCookie = 0;

         // Each of the 65 delegates is set to null explicitly, which is also the default value for
         // reference fields. As a result, a new sink does nothing for every void event and returns
         // false for every bool event.
         m_onabortDelegate = null;
         m_ondragleaveDelegate = null;
         m_ondropDelegate = null;
         m_onbeforecutDelegate = null;
         m_oncutDelegate = null;
         m_onbeforecopyDelegate = null;
         m_oncopyDelegate = null;
         m_onbeforepasteDelegate = null;
         m_onpasteDelegate = null;
         m_oncontextmenuDelegate = null;
         m_onrowsdeleteDelegate = null;
         m_onrowsinsertedDelegate = null;
         m_oncellchangeDelegate = null;
         m_onreadystatechangeDelegate = null;
         m_onlayoutcompleteDelegate = null;
         m_onpageDelegate = null;
         m_onmouseenterDelegate = null;
         m_onmouseleaveDelegate = null;
         m_onactivateDelegate = null;
         m_ondeactivateDelegate = null;
         m_onbeforedeactivateDelegate = null;
         m_onbeforeactivateDelegate = null;
         m_onfocusinDelegate = null;
         m_onfocusoutDelegate = null;
         m_onmoveDelegate = null;
         m_oncontrolselectDelegate = null;
         m_onmovestartDelegate = null;
         m_onmoveendDelegate = null;
         m_onresizestartDelegate = null;
         m_onresizeendDelegate = null;
         m_onmousewheelDelegate = null;
         m_onloadDelegate = null;
         m_onerrorDelegate = null;
         m_onhelpDelegate = null;
         m_onclickDelegate = null;
         m_ondblclickDelegate = null;
         m_onkeypressDelegate = null;
         m_onkeydownDelegate = null;
         m_onkeyupDelegate = null;
         m_onmouseoutDelegate = null;
         m_onmouseoverDelegate = null;
         m_onmousemoveDelegate = null;
         m_onmousedownDelegate = null;
         m_onmouseupDelegate = null;
         m_onselectstartDelegate = null;
         m_onfilterchangeDelegate = null;
         m_ondragstartDelegate = null;
         m_onbeforeupdateDelegate = null;
         m_onafterupdateDelegate = null;
         m_onerrorupdateDelegate = null;
         m_onrowexitDelegate = null;
         m_onrowenterDelegate = null;
         m_ondatasetchangedDelegate = null;
         m_ondataavailableDelegate = null;
         m_ondatasetcompleteDelegate = null;
         m_onlosecaptureDelegate = null;
         m_onpropertychangeDelegate = null;
         m_onscrollDelegate = null;
         m_onfocusDelegate = null;
         m_onblurDelegate = null;
         m_onresizeDelegate = null;
         m_ondragDelegate = null;
         m_ondragendDelegate = null;
         m_ondragenterDelegate = null;
         // After this last assignment all handlers are unset, and each event stays ignored until
         // its own delegate is assigned.
         m_ondragoverDelegate = null;
      }
   }
}
