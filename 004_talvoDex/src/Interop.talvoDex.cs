namespace talvoDex
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	
	
	/// <summary>
	/// Event source interface that the quality monitor fires into; its ID is the one
	/// __QualityMonitor_EventProvider looks the connection point up by. The control's type library
	/// is not in the repository, so the DispIds follow the order in which AxtalvoDex lists the events.
	/// </summary>
	[ComImport()]
	[Guid("23034A1F-8D1C-4F60-906E-9E59B3F79323")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(((short)(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden)))]
	public interface __QualityMonitor
	{
		
		[DispId(0x00000001)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void TreeItemClick();
		
		/// <summary>
		/// The process, part and test of the item double-clicked.
		/// </summary>
		[DispId(0x00000002)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void DblClick(
			[MarshalAs(UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string process, 
			[MarshalAs(UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string part, 
			[MarshalAs(UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string test);
		
		[DispId(0x00000003)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void Click(
			[MarshalAs(UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string process, 
			[MarshalAs(UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string part, 
			[MarshalAs(UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string test);
	}
	
	/// <summary>
	/// Managed-only handler types for the monitor's events, kept in step with __QualityMonitor.
	/// </summary>
	[ComVisible(false)]
	public delegate void __QualityMonitor_TreeItemClickEventHandler();
	
	[ComVisible(false)]
	public delegate void __QualityMonitor_DblClickEventHandler(
		[MarshalAs(UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string process, 
		[MarshalAs(UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string part, 
		[MarshalAs(UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string test);
	
	[ComVisible(false)]
	public delegate void __QualityMonitor_ClickEventHandler(
		[MarshalAs(UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string process, 
		[MarshalAs(UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string part, 
		[MarshalAs(UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string test);
	
	/// <summary>
	/// The events of __QualityMonitor as .NET events. The runtime hands each add and remove to
	/// __QualityMonitor_EventProvider, which advises one sink per handler on the control's
	/// connection point.
	/// </summary>
	[ComEventInterface(typeof(__QualityMonitor), typeof(__QualityMonitor_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComVisible(false)]
	public interface __QualityMonitor_Event
	{
		event __QualityMonitor_TreeItemClickEventHandler TreeItemClick;
		event __QualityMonitor_DblClickEventHandler DblClick;
		event __QualityMonitor_ClickEventHandler Click;
	}
	
	/// <summary>
	/// One sink per handler: the provider advises it on the connection point and keeps its cookie.
	/// A null delegate means nobody listens to that event, and the call is dropped.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class __QualityMonitor_SinkHelper : __QualityMonitor
	{
		public int m_dwCookie;
		
		public __QualityMonitor_TreeItemClickEventHandler m_TreeItemClickDelegate;
		
		public __QualityMonitor_DblClickEventHandler m_DblClickDelegate;
		
		public __QualityMonitor_ClickEventHandler m_ClickDelegate;
		
		public void TreeItemClick()
		{
			if (this.m_TreeItemClickDelegate != null)
			{
				this.m_TreeItemClickDelegate();
			}
		}
		
		public void DblClick(string process, string part, string test)
		{
			if (this.m_DblClickDelegate != null)
			{
				this.m_DblClickDelegate(process, part, test);
			}
		}
		
		public void Click(string process, string part, string test)
		{
			if (this.m_ClickDelegate != null)
			{
				this.m_ClickDelegate(process, part, test);
			}
		}
		
		internal __QualityMonitor_SinkHelper()
		{
			this.m_dwCookie = 0;
		}
	}
	
	/// <summary>
	/// The monitor's default interface. AxtalvoDex calls none of its members, so none is declared.
	/// The control's type library is not in the repository: this ID and the class ID below are
	/// this declaration's own, and the registered control's IDs belong here.
	/// </summary>
	[ComImport()]
	[Guid("E7C6AD56-F2FA-4245-B60F-CA5956D96211")]
	[TypeLibType(((short)(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual)))]
	public interface _QualityMonitor
	{
	}
	
	/// <summary>
	/// The coclass interface: creating it creates QualityMonitorClass.
	/// </summary>
	[ComImport()]
	[Guid("E7C6AD56-F2FA-4245-B60F-CA5956D96211")]
	[CoClass(typeof(QualityMonitorClass))]
	public interface QualityMonitor : _QualityMonitor, __QualityMonitor_Event
	{
	}
	
	/// <summary>
	/// The quality monitor ActiveX control.
	/// </summary>
	[Guid("74C03DC5-D186-42CC-8E11-CB29CB09D199")]
	[TypeLibType(((short)(TypeLibTypeFlags.FControl)))]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces("talvoDex.__QualityMonitor\0\0")]
	[ComImport()]
	public class QualityMonitorClass : _QualityMonitor, QualityMonitor, __QualityMonitor_Event
	{
		public virtual extern event __QualityMonitor_TreeItemClickEventHandler TreeItemClick;
		public virtual extern event __QualityMonitor_DblClickEventHandler DblClick;
		public virtual extern event __QualityMonitor_ClickEventHandler Click;
	}
}
