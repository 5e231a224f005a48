namespace solneRa
{
	using System.Runtime.InteropServices;
	
	/// <summary>
	/// The events of __ParetoChart as .NET events. The runtime hands each add and remove to
	/// __ParetoChart_EventProvider, which advises one sink per handler on the control's connection point.
	/// </summary>
	[ComEventInterface(typeof(__ParetoChart), typeof(__ParetoChart_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComVisible(false)]
	public interface __ParetoChart_Event
	{
		event __ParetoChart_ClickEventHandler Click;
		event __ParetoChart_DblClickEventHandler DblClick;
		event __ParetoChart_KeydownEventHandler Keydown;
		event __ParetoChart_KeyPressEventHandler KeyPress;
		event __ParetoChart_KeyUpEventHandler KeyUp;
	}
	
	/// <summary>
	/// The coclass interface: creating it creates ParetoChartClass; it carries the members of _ParetoChart
	/// and the events of __ParetoChart_Event.
	/// </summary>
	[ComImport()]
	[Guid("CC30C928-FC30-47BE-9F26-75CFB4BC7257")]
	[CoClass(typeof(ParetoChartClass))]
	public interface ParetoChart : _ParetoChart, __ParetoChart_Event
	{
	}
	
	/// <summary>
	/// The events of __ControlChart as .NET events. The runtime hands each add and remove to
	/// __ControlChart_EventProvider, which advises one sink per handler on the control's connection point.
	/// </summary>
	[ComEventInterface(typeof(__ControlChart), typeof(__ControlChart_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComVisible(false)]
	public interface __ControlChart_Event
	{
		event __ControlChart_ClickEventHandler Click;
		event __ControlChart_DblClickEventHandler DblClick;
		event __ControlChart_KeydownEventHandler Keydown;
		event __ControlChart_KeyPressEventHandler KeyPress;
		event __ControlChart_KeyUpEventHandler KeyUp;
	}
	
	/// <summary>
	/// The coclass interface: creating it creates ControlChartClass; it carries the members of _ControlChart
	/// and the events of __ControlChart_Event.
	/// </summary>
	[ComImport()]
	[Guid("C9D375DC-4CCC-4C14-9D12-90544F7A8E06")]
	[CoClass(typeof(ControlChartClass))]
	public interface ControlChart : _ControlChart, __ControlChart_Event
	{
	}
	
	/// <summary>
	/// The events of __CapabilityChart as .NET events. The runtime hands each add and remove to
	/// __CapabilityChart_EventProvider, which advises one sink per handler on the control's connection point.
	/// </summary>
	[ComEventInterface(typeof(__CapabilityChart), typeof(__CapabilityChart_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComVisible(false)]
	public interface __CapabilityChart_Event
	{
		event __CapabilityChart_ClickEventHandler Click;
		event __CapabilityChart_DblClickEventHandler DblClick;
		event __CapabilityChart_KeydownEventHandler Keydown;
		event __CapabilityChart_KeyPressEventHandler KeyPress;
		event __CapabilityChart_KeyUpEventHandler KeyUp;
	}
	
	/// <summary>
	/// The coclass interface: creating it creates CapabilityChartClass; it carries the members of _CapabilityChart
	/// and the events of __CapabilityChart_Event.
	/// </summary>
	[ComImport()]
	[Guid("0DB4F847-C955-4F3B-A08B-00EF4EF5A436")]
	[CoClass(typeof(CapabilityChartClass))]
	public interface CapabilityChart : _CapabilityChart, __CapabilityChart_Event
	{
	}
	
	/// <summary>
	/// The coclass interface of the data selection dialog: creating it creates DataselectDialogClass.
	/// </summary>
	[ComImport()]
	[Guid("6634DEC9-4CC0-496E-80A3-43B935533B96")]
	[CoClass(typeof(DataselectDialogClass))]
	public interface DataselectDialog : _DataselectDialog
	{
	}
}
