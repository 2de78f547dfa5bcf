/*
 * Declares a COM dispatch interface through which managed code appends, deletes and looks up
 * keyframe rules inside a CSS keyframes rule.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MSHTML
{
	/// <summary>
	/// InterfaceType 2 makes calls go through IDispatch, so each member below is reached by its
	/// DispId.
	/// </summary>
	[ComImport]
	[Guid("305900DF-98B5-11CF-BB82-00AA00BDCE0B")]
	[TypeLibType(4112)]
	[InterfaceType(2)]
	public interface DispHTMLMSCSSKeyframesRule
	{
		[DispId(1003)]
		[MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
		void appendRule([In] [MarshalAs(UnmanagedType.BStr)] string bstrRule);

		[DispId(1004)]
		[MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
		void deleteRule([In] [MarshalAs(UnmanagedType.BStr)] string bstrKey);

		/// <summary>
		/// The key is marshalled as a BSTR, and the found rule comes back as a COM interface
		/// pointer.
		/// </summary>
		[DispId(1005)]
		[MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
		[return: MarshalAs(UnmanagedType.Interface)]
		IHTMLMSCSSKeyframeRule findRule([In] [MarshalAs(UnmanagedType.BStr)] string bstrKey);
	}
}
