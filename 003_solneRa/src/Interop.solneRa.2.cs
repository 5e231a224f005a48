/*
 * Declares the managed view of a COM type library that holds three chart controls and a data
 * selection dialog, so .NET code can create them and call them through the runtime's COM interop.
 * Each chart has two interfaces. A dual interface (_ParetoChart, _CapabilityChart, _ControlChart)
 * carries its properties and methods. A dispatch-only source interface (__ParetoChart and the
 * others) is where the control raises Click, DblClick and three key events, and each event has its
 * own delegate. The ...Class types bind a class GUID to those interfaces, forward every extern
 * member to the native object, and use ComSourceInterfaces to tie the source interface to managed
 * events. The enums are the integer codes that properties and the dialog exchange with the native
 * side.
 */
namespace solneRa
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	
	
	/// <summary>
	/// Event source interface of the Pareto chart: the control calls these members on a connected
	/// sink. Because it is IDispatch-only, calls are matched by DispId alone, so the order of
	/// members does not matter but changing a DispId stops that event from arriving. FNonExtensible
	/// marks the member set as fixed, and FHidden keeps the interface out of type browsers.
	/// </summary>
	[ComImport()]
	[Guid("52446345-CC26-4B1B-A192-1A1088D0D1D4")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(((short)(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden)))]
	public interface __ParetoChart
	{
		
		/// <summary>
		/// PreserveSig on these dispatch members stops the runtime from turning a failing HRESULT
		/// into an exception. DispIds 1 to 5 appear unchanged in __CapabilityChart and
		/// __ControlChart, so the three sources differ only in their interface GUIDs.
		/// </summary>
		[DispId(0x00000001)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void Click();
		
		[DispId(0x00000002)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void DblClick();
		
		/// <summary>
		/// Both arguments are 16-bit integers (I2) passed by reference in both directions, so a
		/// value the sink writes into KeyCode or Shift is marshalled back to the control that
		/// raised the event.
		/// </summary>
		[DispId(0x00000003)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void Keydown(
			[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyCode, 
			[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short Shift);
		
		/// <summary>
		/// A single character code as an in/out 16-bit value; as with the key-down and key-up
		/// codes, the value a handler leaves in it is the one returned to the caller.
		/// </summary>
		[DispId(0x00000004)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void KeyPress(
			[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyAscii);
		
		/// <summary>
		/// Same pair of in/out 16-bit arguments as Keydown, at DispId 5.
		/// </summary>
		[DispId(0x00000005)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void KeyUp(
			[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyCode, 
			[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short Shift);
	}
	
	/// <summary>
	/// Codes for the FitType property of the capability chart. The integer crosses to the native
	/// side unchanged, so the members must keep the values 0 and 1.
	/// </summary>
	[Guid("16DB510B-BC0D-482A-A6A0-22EC202EE656")]
	public enum caFitTypes
	{
		
		caFitNormal = 0,
		
		caFitJohnson = 1,
	}
	
	/// <summary>
	/// Dual interface: with no InterfaceType attribute the runtime treats it as dual, so the order
	/// of declaration fixes the vtable slots as well as the DispIds. Adding, removing or reordering
	/// a member shifts every later slot and breaks early-bound calls on the native object.
	/// </summary>
	[ComImport()]
	[Guid("CC30C928-FC30-47BE-9F26-75CFB4BC7257")]
	[TypeLibType(((short)(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual)))]
	public interface _ParetoChart
	{
		// The properties that the AxsolneRa wrapper reads and writes, with the DispIds it gives them.
		[DispId(0x68030000)]
		int ScaleWidth { get; }
		/// <summary>
		/// Properties here are numbered one after another from 0x68030000 in declaration order.
		/// ScaleTop is 0x68030001 on this interface but 0x68030002 on _CapabilityChart and
		/// _ControlChart, so DispIds cannot be copied between the chart interfaces.
		/// </summary>
		[DispId(0x68030001)]
		int ScaleTop { get; }
		[DispId(0x68030002)]
		int ScaleLeft { get; }
		[DispId(0x68030003)]
		int ScaleHeight { get; }
		/// <summary>
		/// Read-only like the four scale values before it: no setter is declared, so assigning any
		/// of these from managed code is a compile error.
		/// </summary>
		[DispId(0x68030004)]
		VBRUN.ScaleModeConstants ScaleMode { get; }
		/// <summary>
		/// Typed as a plain object and read-only, so results can be read from the control but not
		/// replaced. Callers must cast the value or use late binding to reach its members.
		/// </summary>
		[DispId(0x68030005)]
		object PAResults { get; }
		/// <summary>
		/// This property and the settable object properties after it, through Database, take
		/// untyped objects. The compiler checks nothing about what is assigned, and the object is
		/// handed to the native control as is.
		/// </summary>
		[DispId(0x68030006)]
		object PADisplay { get; set; }
		[DispId(0x68030007)]
		object PAProcessing { get; set; }
		[DispId(0x68030008)]
		object DataSelect { get; set; }
		[DispId(0x68030009)]
		object Language { get; set; }
		[DispId(0x6803000A)]
		object Database { get; set; }
		/// <summary>
		/// SizeFactor is 0x6803000B on this interface but 0x68030000 on the capability and control
		/// charts, because it comes after the object properties here and first there.
		/// </summary>
		[DispId(0x6803000B)]
		double SizeFactor { get; set; }
		/// <summary>
		/// A bool here and on _CapabilityChart, but a gpGraphAxis value on _ControlChart, so code
		/// shared between chart types cannot set grid lines the same way.
		/// </summary>
		[DispId(0x6803000C)]
		bool ShowGridLines { get; set; }
		[DispId(0x6803000D)]
		gpGraphAxis ShowAxisTitle { get; set; }
		[DispId(0x6803000E)]
		gpGraphAxis ShowAxisLabels { get; set; }
		[DispId(0x6803000F)]
		double MaxPercent { get; set; }
		[DispId(0x68030010)]
		bool ShowEmptyBins { get; set; }
		[DispId(0x68030011)]
		paAccumulationTypes AccumulationType { get; set; }
		[DispId(0x68030012)]
		paProcessingTypes ProcessingType { get; set; }
		/// <summary>
		/// A DateTime property crosses COM as an automation DATE value, so only what that format
		/// holds is kept.
		/// </summary>
		[DispId(0x68030013)]
		System.DateTime StartTime { get; set; }
		[DispId(0x68030014)]
		int TimeInterval { get; set; }
		[DispId(0x68030015)]
		paTimePeriods TIMEPERIOD { get; set; }
		[DispId(0x68030016)]
		string MinorName { get; set; }
		[DispId(0x68030017)]
		string MajorName { get; set; }
		[DispId(0x68030018)]
		paBinTypes BinTypeMinor { get; set; }
		[DispId(0x68030019)]
		paBinTypes BinTypeMajor { get; set; }
		[DispId(0x6803001A)]
		paResourceTypes ResourceType { get; set; }
		[DispId(0x6803001B)]
		int BinCount { get; set; }
		[DispId(0x6803001C)]
		string Test { get; set; }
		[DispId(0x6803001D)]
		string Process { get; set; }
		[DispId(0x6803001E)]
		string Part { get; set; }
		[DispId(0x6803001F)]
		int MaximumItems { get; set; }
		/// <summary>
		/// Takes a DateRangePeriods value. That enum has no member with value 5, so a cast integer
		/// may not name any period.
		/// </summary>
		[DispId(0x68030020)]
		DateRangePeriods DateRangePeriod { get; set; }
		[DispId(0x68030021)]
		int DateRangeInterval { get; set; }
		[DispId(0x68030022)]
		bool Visible { get; set; }
		/// <summary>
		/// Border is the last property, at 0x68030023. The methods that follow use a separate
		/// 0x6003 range that is not contiguous.
		/// </summary>
		[DispId(0x68030023)]
		bool Border { get; set; }
		
		/// <summary>
		/// Refresh is 0x60030031 here, 0x60030032 on _CapabilityChart and 0x6003002F on
		/// _ControlChart. A late-bound caller must use the id of the chart it actually holds.
		/// </summary>
		[DispId(0x60030031)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void Refresh();
		
		/// <summary>
		/// Without PreserveSig, a failing HRESULT becomes a COMException. The bool is therefore the
		/// method's own result, and a false return is a different outcome from an exception.
		/// </summary>
		[DispId(0x60030035)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool CopyMeta();
		
		/// <summary>
		/// All five arguments are marshalled as 32-bit integers: the device context handle and the
		/// Left, Top, Width and Height values. Nothing here converts units; the native method gets
		/// exactly the numbers passed.
		/// </summary>
		[DispId(0x60030036)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool PlayMeta(
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int hDC, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Left, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Top, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Width, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Height);
	}
	
	/// <summary>
	/// Same five event members and DispIds as __ParetoChart, under its own interface GUID. This is
	/// the interface that ComSourceInterfaces on CapabilityChartClass names.
	/// </summary>
	[ComImport()]
	[Guid("5CD8BBBE-C9A7-400F-A813-D62A48EFDA86")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(((short)(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden)))]
	public interface __CapabilityChart
	{
		
		[DispId(0x00000001)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void Click();
		
		[DispId(0x00000002)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void DblClick();
		
		/// <summary>
		/// As on the Pareto source, KeyCode and Shift are in/out 16-bit values, so a handler can
		/// change them before they return to the control.
		/// </summary>
		[DispId(0x00000003)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void Keydown(
			[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyCode, 
			[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short Shift);
		
		[DispId(0x00000004)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void KeyPress(
			[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyAscii);
		
		[DispId(0x00000005)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void KeyUp(
			[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyCode, 
			[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short Shift);
	}
	
	/// <summary>
	/// ComVisible(false) keeps the delegate types out of COM exports. Each one's parameters mirror
	/// the matching __CapabilityChart member, which is the shape the event provider forwards.
	/// </summary>
	[ComVisible(false)]
	public delegate void __CapabilityChart_ClickEventHandler();
	
	[ComVisible(false)]
	public delegate void __CapabilityChart_DblClickEventHandler();
	
	/// <summary>
	/// Both ref arguments are in/out. With several handlers attached to a multicast delegate, each
	/// handler sees the values left by the one before, and the final values go back to the control.
	/// </summary>
	[ComVisible(false)]
	public delegate void __CapabilityChart_KeydownEventHandler(
		[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyCode, 
		[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short Shift);
	
	/// <summary>
	/// One in/out 16-bit character code, mirroring KeyPress on __CapabilityChart.
	/// </summary>
	[ComVisible(false)]
	public delegate void __CapabilityChart_KeyPressEventHandler(
		[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyAscii);
	
	[ComVisible(false)]
	public delegate void __CapabilityChart_KeyUpEventHandler(
		[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyCode, 
		[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short Shift);
	
	/// <summary>
	/// Dual interface like _ParetoChart, but SizeFactor sits first at 0x68030000 here. Every scale
	/// and result property is therefore one DispId higher than on the Pareto chart, and the vtable
	/// order must match the native library.
	/// </summary>
	[ComImport()]
	[Guid("0DB4F847-C955-4F3B-A08B-00EF4EF5A436")]
	[TypeLibType(((short)(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual)))]
	public interface _CapabilityChart
	{
		// The properties that the AxsolneRa wrapper reads and writes, with the DispIds it gives them.
		[DispId(0x68030000)]
		double SizeFactor { get; set; }
		[DispId(0x68030001)]
		int ScaleWidth { get; }
		[DispId(0x68030002)]
		int ScaleTop { get; }
		[DispId(0x68030003)]
		int ScaleLeft { get; }
		[DispId(0x68030004)]
		int ScaleHeight { get; }
		[DispId(0x68030005)]
		VBRUN.ScaleModeConstants ScaleMode { get; }
		/// <summary>
		/// Read-only results object, typed as object, at 0x68030006 on this interface.
		/// </summary>
		[DispId(0x68030006)]
		object CAResults { get; }
		[DispId(0x68030007)]
		object CADisplay { get; set; }
		[DispId(0x68030008)]
		object CAProcessing { get; set; }
		[DispId(0x68030009)]
		object DataSelect { get; set; }
		[DispId(0x6803000A)]
		object Language { get; set; }
		[DispId(0x6803000B)]
		object Database { get; set; }
		[DispId(0x6803000C)]
		double YScaleValue { get; set; }
		/// <summary>
		/// Takes a caYScaleTypes code, 0 to 2. The value goes to the control as that integer.
		/// </summary>
		[DispId(0x6803000D)]
		caYScaleTypes YScaleType { get; set; }
		[DispId(0x6803000E)]
		bool ShowSpecMarkers { get; set; }
		[DispId(0x6803000F)]
		bool ShowSDMarkers { get; set; }
		[DispId(0x68030010)]
		bool ShowMeanMarker { get; set; }
		[DispId(0x68030011)]
		bool ShowGridLines { get; set; }
		[DispId(0x68030012)]
		gpGraphAxis ShowAxisTitle { get; set; }
		[DispId(0x68030013)]
		gpGraphAxis ShowAxisLabels { get; set; }
		[DispId(0x68030014)]
		int Precision { get; set; }
		/// <summary>
		/// CurveCount, BinCount and the other int properties are plain 32-bit values. No range is
		/// enforced on the managed side, so any checks happen inside the control.
		/// </summary>
		[DispId(0x68030015)]
		int CurveCount { get; set; }
		[DispId(0x68030016)]
		int BinCount { get; set; }
		[DispId(0x68030017)]
		double WindowMaximum { get; set; }
		[DispId(0x68030018)]
		double WindowMinimum { get; set; }
		[DispId(0x68030019)]
		double WindowSD { get; set; }
		/// <summary>
		/// Takes a caWindowTypes code, 0 to 2, as an integer.
		/// </summary>
		[DispId(0x6803001A)]
		caWindowTypes WindowType { get; set; }
		/// <summary>
		/// Uses caFitTypes, declared in this namespace, whose only values are 0 and 1.
		/// </summary>
		[DispId(0x6803001B)]
		caFitTypes FitType { get; set; }
		[DispId(0x6803001C)]
		string Test { get; set; }
		[DispId(0x6803001D)]
		string Process { get; set; }
		[DispId(0x6803001E)]
		string Part { get; set; }
		[DispId(0x6803001F)]
		int MaximumItems { get; set; }
		[DispId(0x68030020)]
		DateRangePeriods DateRangePeriod { get; set; }
		[DispId(0x68030021)]
		int DateRangeInterval { get; set; }
		[DispId(0x68030022)]
		bool Visible { get; set; }
		[DispId(0x68030023)]
		bool Border { get; set; }
		
		/// <summary>
		/// Refresh is 0x60030032 here. CopyMeta and PlayMeta are 0x60030036 and 0x60030037, which
		/// match _ControlChart but are one above the Pareto chart's ids.
		/// </summary>
		[DispId(0x60030032)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void Refresh();
		
		[DispId(0x60030036)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool CopyMeta();
		
		/// <summary>
		/// Same five 32-bit integer arguments as the Pareto chart's PlayMeta, with a bool result. A
		/// failing HRESULT surfaces as a COMException.
		/// </summary>
		[DispId(0x60030037)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool PlayMeta(
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int hDC, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Left, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Top, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Width, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Height);
	}
	
	/// <summary>
	/// Dual interface with a single method, which DataselectDialogClass implements with the same
	/// DispId.
	/// </summary>
	[ComImport()]
	[Guid("6634DEC9-4CC0-496E-80A3-43B935533B96")]
	[TypeLibType(((short)(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual)))]
	public interface _DataselectDialog
	{
		
		/// <summary>
		/// The window handle travels as a 32-bit integer. Database is marshalled as an IDispatch
		/// pointer, so it has to be a COM object that exposes IDispatch. ResourceType is sent as
		/// its enum integer. DataSelect is passed by reference as IDispatch in both directions, so
		/// the variable may hold a different object after the call. The bool is the method's own
		/// result, and a failing HRESULT throws.
		/// </summary>
		[DispId(0x60030001)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool Show(
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int hWnd, 
			[MarshalAs(UnmanagedType.IDispatch)] [System.Runtime.InteropServices.In] object Database, 
			[System.Runtime.InteropServices.In] dsResourceTypes ResourceType, 
			[MarshalAsAttribute(UnmanagedType.IDispatch)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref object DataSelect);
	}
	
	/// <summary>
	/// Codes for YScaleType on the capability chart; the values 0 to 2 are sent to the control as
	/// is.
	/// </summary>
	[Guid("7A6A95D7-835A-420B-B033-E54EC1DF66B5")]
	public enum caYScaleTypes
	{
		
		caYScaleFrequency = 0,
		
		caYScalePercent = 1,
		
		caYScaleBestFit = 2,
	}
	
	/// <summary>
	/// Codes for Graph1Type on the control chart, numbered 0 to 14 without gaps. The two BestGuess
	/// members sit at 0 and 6, so a numeric range test does not group members by what their names
	/// share.
	/// </summary>
	[Guid("3BA04EBE-4B40-41C0-8785-5B3BD4AD1A2E")]
	public enum ccGraph1Types
	{
		
		ccGraph1BestGuessVariable = 0,
		
		ccGraph1XBar = 1,
		
		ccGraph1XMed = 2,
		
		ccGraph1Ix = 3,
		
		ccGraph1Ma = 4,
		
		ccGraph1Pc = 5,
		
		ccGraph1BestGuessAttribute = 6,
		
		ccGraph1Ppt = 7,
		
		ccGraph1Dpto = 8,
		
		ccGraph1Ppm = 9,
		
		ccGraph1Dpmo = 10,
		
		ccGraph1Np = 11,
		
		ccGraph1P = 12,
		
		ccGraph1C = 13,
		
		ccGraph1U = 14,
	}
	
	/// <summary>
	/// Codes for WindowType on the capability chart, 0 to 2.
	/// </summary>
	[Guid("2EC968C8-E8EE-40E6-B043-B704BCE0AD58")]
	public enum caWindowTypes
	{
		
		caWindowTypeWindowSD = 0,
		
		caWindowTypeMinMax = 1,
		
		caWindowTypeSpecs = 2,
	}
	
	/// <summary>
	/// No member has the value 5, and drpYear is 6. Stepping through the periods by adding one
	/// reaches an unnamed value after drpMonth, and Enum.IsDefined returns false for
	/// (DateRangePeriods)5.
	/// </summary>
	[Guid("59AE3DA8-D8AA-463E-A01E-11BA2333FF81")]
	public enum DateRangePeriods
	{
		
		drpMinute = 0,
		
		drpHour = 1,
		
		drpDay = 2,
		
		drpWeek = 3,
		
		drpMonth = 4,
		
		/// <summary>
		/// Must stay 6 to match the integer the native library uses; renumbering it to close the
		/// gap would change what the control receives.
		/// </summary>
		drpYear = 6,
	}
	
	/// <summary>
	/// Dual interface for the control chart. Its three graph slots each have a type, a precision
	/// and a visibility property, and all of its members sit in the vtable in declaration order.
	/// The attributes are listed in a different order from the other interfaces, which has no
	/// effect.
	/// </summary>
	[ComImport()]
	[TypeLibType(((short)(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual)))]
	[Guid("C9D375DC-4CCC-4C14-9D12-90544F7A8E06")]
	public interface _ControlChart
	{
		// The properties that the AxsolneRa wrapper reads and writes, with the DispIds it gives them.
		[DispId(0x68030000)]
		double SizeFactor { get; set; }
		[DispId(0x68030001)]
		int ScaleWidth { get; }
		[DispId(0x68030002)]
		int ScaleTop { get; }
		[DispId(0x68030003)]
		int ScaleLeft { get; }
		[DispId(0x68030004)]
		int ScaleHeight { get; }
		[DispId(0x68030005)]
		VBRUN.ScaleModeConstants ScaleMode { get; }
		[DispId(0x68030006)]
		object CCResults { get; }
		[DispId(0x68030007)]
		object CCDisplay { get; set; }
		[DispId(0x68030008)]
		object CCProcessing { get; set; }
		[DispId(0x68030009)]
		object DataSelect { get; set; }
		/// <summary>
		/// Graph3Type, Graph2Type and Graph1Type are declared from slot 3 down to slot 1 and
		/// numbered 0x6803000A to 0x6803000C. The same descending order is used for the precision
		/// and visibility triples.
		/// </summary>
		[DispId(0x6803000A)]
		ccGraph3Types Graph3Type { get; set; }
		[DispId(0x6803000B)]
		ccGraph2Types Graph2Type { get; set; }
		[DispId(0x6803000C)]
		ccGraph1Types Graph1Type { get; set; }
		[DispId(0x6803000D)]
		int PrecisionGraph3 { get; set; }
		[DispId(0x6803000E)]
		int PrecisionGraph2 { get; set; }
		[DispId(0x6803000F)]
		int PrecisionGraph1 { get; set; }
		[DispId(0x68030010)]
		bool ShowGraph3 { get; set; }
		[DispId(0x68030011)]
		bool ShowGraph2 { get; set; }
		[DispId(0x68030012)]
		bool ShowGraph1 { get; set; }
		[DispId(0x68030013)]
		object Language { get; set; }
		[DispId(0x68030014)]
		object Database { get; set; }
		/// <summary>
		/// Takes a gpGraphAxis value here, not a bool as on the other two charts.
		/// </summary>
		[DispId(0x68030015)]
		gpGraphAxis ShowGridLines { get; set; }
		[DispId(0x68030016)]
		gpGraphAxis ShowAxisTitle { get; set; }
		[DispId(0x68030017)]
		gpGraphAxis ShowAxisLabels { get; set; }
		/// <summary>
		/// Both marker properties take a ccMarkerTypes value rather than a bool.
		/// </summary>
		[DispId(0x68030018)]
		ccMarkerTypes ShowAlarmMarkers { get; set; }
		[DispId(0x68030019)]
		ccMarkerTypes ShowLimitMarkers { get; set; }
		[DispId(0x6803001A)]
		string Test { get; set; }
		[DispId(0x6803001B)]
		string Process { get; set; }
		[DispId(0x6803001C)]
		string Part { get; set; }
		[DispId(0x6803001D)]
		int MaximumItems { get; set; }
		[DispId(0x6803001E)]
		DateRangePeriods DateRangePeriod { get; set; }
		[DispId(0x6803001F)]
		int DateRangeInterval { get; set; }
		[DispId(0x68030020)]
		bool Visible { get; set; }
		[DispId(0x68030021)]
		bool Border { get; set; }
		
		/// <summary>
		/// Refresh is 0x6003002F here, lower than on either of the other charts.
		/// </summary>
		[DispId(0x6003002F)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void Refresh();
		
		[DispId(0x60030036)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool CopyMeta();
		
		[DispId(0x60030037)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool PlayMeta(
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int hDC, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Left, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Top, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Width, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Height);
	}
	
	/// <summary>
	/// Delegates for the control chart's events, hidden from COM. Their parameters mirror the
	/// members of __ControlChart.
	/// </summary>
	[ComVisible(false)]
	public delegate void __ControlChart_ClickEventHandler();
	
	[ComVisible(false)]
	public delegate void __ControlChart_DblClickEventHandler();
	
	/// <summary>
	/// In/out 16-bit KeyCode and Shift; handler changes flow back to the control as with the other
	/// charts.
	/// </summary>
	[ComVisible(false)]
	public delegate void __ControlChart_KeydownEventHandler(
		[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyCode, 
		[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short Shift);
	
	[ComVisible(false)]
	public delegate void __ControlChart_KeyPressEventHandler(
		[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyAscii);
	
	[ComVisible(false)]
	public delegate void __ControlChart_KeyUpEventHandler(
		[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyCode, 
		[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short Shift);
	
	/// <summary>
	/// Dispatch-only event source of the control chart, with the same five members and DispIds 1 to
	/// 5 as the other sources. ComSourceInterfaces on ControlChartClass names it.
	/// </summary>
	[ComImport()]
	[Guid("0DE39FC8-BA51-41A6-9849-840DFE34AFA0")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(((short)(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden)))]
	public interface __ControlChart
	{
		
		[DispId(0x00000001)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void Click();
		
		[DispId(0x00000002)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void DblClick();
		
		/// <summary>
		/// Matched by DispId 3; the ref arguments are marshalled back after the sink returns.
		/// </summary>
		[DispId(0x00000003)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void Keydown(
			[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyCode, 
			[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short Shift);
		
		[DispId(0x00000004)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void KeyPress(
			[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyAscii);
		
		[DispId(0x00000005)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[PreserveSig()]
		void KeyUp(
			[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyCode, 
			[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short Shift);
	}
	
	/// <summary>
	/// ComImport class: constructing it asks COM to create the object registered under this class
	/// GUID, and every extern member forwards to that object. ClassInterface None means no managed
	/// class interface is generated. The ComSourceInterfaces string names the namespace-qualified
	/// source interface and ends with two null characters, which is how that attribute terminates
	/// its list. FControl marks the type as an ActiveX control.
	/// </summary>
	[Guid("596D0CA0-D2F2-4713-93E6-CE27497DD93A")]
	[TypeLibType(((short)(TypeLibTypeFlags.FControl)))]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces("solneRa.__CapabilityChart\0\0")]
	[ComImport()]
	public class CapabilityChartClass : _CapabilityChart, CapabilityChart, __CapabilityChart_Event
	{
		// The properties that the AxsolneRa wrapper reads and writes, with the DispIds it gives them.
		[DispId(0x68030000)]
		public virtual extern double SizeFactor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		/// <summary>
		/// Each DispId in this class must equal the one on the same member of _CapabilityChart,
		/// because the class member implements that interface member. Here SizeFactor is 0x68030000
		/// and ScaleWidth is 0x68030001.
		/// </summary>
		[DispId(0x68030001)]
		public virtual extern int ScaleWidth { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030002)]
		public virtual extern int ScaleTop { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030003)]
		public virtual extern int ScaleLeft { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030004)]
		public virtual extern int ScaleHeight { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030005)]
		public virtual extern VBRUN.ScaleModeConstants ScaleMode { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		/// <summary>
		/// Read-only results object, the same member as CAResults on _CapabilityChart.
		/// </summary>
		[DispId(0x68030006)]
		public virtual extern object CAResults { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030007)]
		public virtual extern object CADisplay { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030008)]
		public virtual extern object CAProcessing { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030009)]
		public virtual extern object DataSelect { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000A)]
		public virtual extern object Language { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000B)]
		public virtual extern object Database { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000C)]
		public virtual extern double YScaleValue { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000D)]
		public virtual extern caYScaleTypes YScaleType { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000E)]
		public virtual extern bool ShowSpecMarkers { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000F)]
		public virtual extern bool ShowSDMarkers { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030010)]
		public virtual extern bool ShowMeanMarker { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030011)]
		public virtual extern bool ShowGridLines { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030012)]
		public virtual extern gpGraphAxis ShowAxisTitle { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030013)]
		public virtual extern gpGraphAxis ShowAxisLabels { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030014)]
		public virtual extern int Precision { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030015)]
		public virtual extern int CurveCount { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030016)]
		public virtual extern int BinCount { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030017)]
		public virtual extern double WindowMaximum { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030018)]
		public virtual extern double WindowMinimum { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030019)]
		public virtual extern double WindowSD { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001A)]
		public virtual extern caWindowTypes WindowType { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001B)]
		public virtual extern caFitTypes FitType { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001C)]
		public virtual extern string Test { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001D)]
		public virtual extern string Process { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001E)]
		public virtual extern string Part { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001F)]
		public virtual extern int MaximumItems { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030020)]
		public virtual extern DateRangePeriods DateRangePeriod { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030021)]
		public virtual extern int DateRangeInterval { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030022)]
		public virtual extern bool Visible { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030023)]
		public virtual extern bool Border { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		
		// The events of __CapabilityChart; the runtime hands adding and removing a handler to __CapabilityChart_EventProvider.
		public virtual extern event __CapabilityChart_ClickEventHandler Click;
		/// <summary>
		/// DblClick and the key events below it are extern. Attaching a handler to any of them sets
		/// up the COM connection to __CapabilityChart through the event interface the class lists.
		/// </summary>
		public virtual extern event __CapabilityChart_DblClickEventHandler DblClick;
		/// <summary>
		/// Handlers receive KeyCode and Shift by reference, so their changes go back to the
		/// control.
		/// </summary>
		public virtual extern event __CapabilityChart_KeydownEventHandler Keydown;
		public virtual extern event __CapabilityChart_KeyPressEventHandler KeyPress;
		public virtual extern event __CapabilityChart_KeyUpEventHandler KeyUp;
		
		/// <summary>
		/// Same ids as _CapabilityChart: Refresh 0x60030032, CopyMeta 0x60030036, PlayMeta
		/// 0x60030037.
		/// </summary>
		[DispId(0x60030032)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Refresh();
		
		[DispId(0x60030036)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool CopyMeta();
		
		[DispId(0x60030037)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool PlayMeta(
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int hDC, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Left, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Top, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Width, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Height);
	}
	
	/// <summary>
	/// ComImport control class for the control chart. It implements _ControlChart, ControlChart and
	/// __ControlChart_Event, and its ComSourceInterfaces entry names __ControlChart as the event
	/// source.
	/// </summary>
	[Guid("40208FD9-6EF9-4B8C-BFFD-BDF1D06F48E0")]
	[TypeLibType(((short)(TypeLibTypeFlags.FControl)))]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces("solneRa.__ControlChart\0\0")]
	[ComImport()]
	public class ControlChartClass : _ControlChart, ControlChart, __ControlChart_Event
	{
		// The properties that the AxsolneRa wrapper reads and writes, with the DispIds it gives them.
		[DispId(0x68030000)]
		public virtual extern double SizeFactor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		/// <summary>
		/// DispIds here repeat those of _ControlChart member for member. A change on one side
		/// without the other sends calls to the wrong property.
		/// </summary>
		[DispId(0x68030001)]
		public virtual extern int ScaleWidth { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030002)]
		public virtual extern int ScaleTop { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030003)]
		public virtual extern int ScaleLeft { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030004)]
		public virtual extern int ScaleHeight { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030005)]
		public virtual extern VBRUN.ScaleModeConstants ScaleMode { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030006)]
		public virtual extern object CCResults { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030007)]
		public virtual extern object CCDisplay { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030008)]
		public virtual extern object CCProcessing { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030009)]
		public virtual extern object DataSelect { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		/// <summary>
		/// The three graph type properties take three different enum types, one for each graph
		/// slot.
		/// </summary>
		[DispId(0x6803000A)]
		public virtual extern ccGraph3Types Graph3Type { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000B)]
		public virtual extern ccGraph2Types Graph2Type { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000C)]
		public virtual extern ccGraph1Types Graph1Type { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000D)]
		public virtual extern int PrecisionGraph3 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000E)]
		public virtual extern int PrecisionGraph2 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000F)]
		public virtual extern int PrecisionGraph1 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030010)]
		public virtual extern bool ShowGraph3 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030011)]
		public virtual extern bool ShowGraph2 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030012)]
		public virtual extern bool ShowGraph1 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030013)]
		public virtual extern object Language { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030014)]
		public virtual extern object Database { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		/// <summary>
		/// ShowGridLines is gpGraphAxis here, matching _ControlChart and not the bool used by the
		/// other charts.
		/// </summary>
		[DispId(0x68030015)]
		public virtual extern gpGraphAxis ShowGridLines { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030016)]
		public virtual extern gpGraphAxis ShowAxisTitle { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030017)]
		public virtual extern gpGraphAxis ShowAxisLabels { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030018)]
		public virtual extern ccMarkerTypes ShowAlarmMarkers { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030019)]
		public virtual extern ccMarkerTypes ShowLimitMarkers { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001A)]
		public virtual extern string Test { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001B)]
		public virtual extern string Process { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001C)]
		public virtual extern string Part { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001D)]
		public virtual extern int MaximumItems { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001E)]
		public virtual extern DateRangePeriods DateRangePeriod { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001F)]
		public virtual extern int DateRangeInterval { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030020)]
		public virtual extern bool Visible { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030021)]
		public virtual extern bool Border { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		
		// The events of __ControlChart; the runtime hands adding and removing a handler to __ControlChart_EventProvider.
		public virtual extern event __ControlChart_ClickEventHandler Click;
		public virtual extern event __ControlChart_DblClickEventHandler DblClick;
		public virtual extern event __ControlChart_KeydownEventHandler Keydown;
		public virtual extern event __ControlChart_KeyPressEventHandler KeyPress;
		public virtual extern event __ControlChart_KeyUpEventHandler KeyUp;
		
		/// <summary>
		/// Refresh 0x6003002F, matching _ControlChart.
		/// </summary>
		[DispId(0x6003002F)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Refresh();
		
		[DispId(0x60030036)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool CopyMeta();
		
		[DispId(0x60030037)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool PlayMeta(
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int hDC, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Left, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Top, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Width, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Height);
	}
	
	/// <summary>
	/// Creatable COM class (FCanCreate) rather than a control. It lists no source interface and
	/// declares no events, so the dialog's result comes back only through Show's return value and
	/// its DataSelect argument.
	/// </summary>
	[Guid("9AB4660B-ACBB-43AC-B446-222CCFEF530D")]
	[TypeLibType(((short)(TypeLibTypeFlags.FCanCreate)))]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport()]
	public class DataselectDialogClass : _DataselectDialog, DataselectDialog
	{
		
		/// <summary>
		/// Same signature and DispId as _DataselectDialog.Show. The by-reference DataSelect object
		/// is marshalled as IDispatch in and out.
		/// </summary>
		[DispId(0x60030001)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Show(
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int hWnd, 
			[MarshalAs(UnmanagedType.IDispatch)] [System.Runtime.InteropServices.In] object Database, 
			[System.Runtime.InteropServices.In] dsResourceTypes ResourceType, 
			[MarshalAsAttribute(UnmanagedType.IDispatch)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref object DataSelect);
	}
	
	/// <summary>
	/// ComImport control class for the Pareto chart, with __ParetoChart named as its event source
	/// in ComSourceInterfaces.
	/// </summary>
	[Guid("3B14D8F6-D2D8-4A2C-8C2C-29ADFB15D87E")]
	[TypeLibType(((short)(TypeLibTypeFlags.FControl)))]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces("solneRa.__ParetoChart\0\0")]
	[ComImport()]
	public class ParetoChartClass : _ParetoChart, ParetoChart, __ParetoChart_Event
	{
		// The properties that the AxsolneRa wrapper reads and writes, with the DispIds it gives them.
		[DispId(0x68030000)]
		public virtual extern int ScaleWidth { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		/// <summary>
		/// Ids follow _ParetoChart, where ScaleWidth is 0x68030000 and ScaleTop is 0x68030001, not
		/// the shifted numbering of the other two charts.
		/// </summary>
		[DispId(0x68030001)]
		public virtual extern int ScaleTop { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030002)]
		public virtual extern int ScaleLeft { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030003)]
		public virtual extern int ScaleHeight { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030004)]
		public virtual extern VBRUN.ScaleModeConstants ScaleMode { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030005)]
		public virtual extern object PAResults { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		[DispId(0x68030006)]
		public virtual extern object PADisplay { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030007)]
		public virtual extern object PAProcessing { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030008)]
		public virtual extern object DataSelect { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030009)]
		public virtual extern object Language { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000A)]
		public virtual extern object Database { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		/// <summary>
		/// SizeFactor is 0x6803000B on this class, mirroring _ParetoChart.
		/// </summary>
		[DispId(0x6803000B)]
		public virtual extern double SizeFactor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000C)]
		public virtual extern bool ShowGridLines { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000D)]
		public virtual extern gpGraphAxis ShowAxisTitle { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000E)]
		public virtual extern gpGraphAxis ShowAxisLabels { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803000F)]
		public virtual extern double MaxPercent { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030010)]
		public virtual extern bool ShowEmptyBins { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030011)]
		public virtual extern paAccumulationTypes AccumulationType { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030012)]
		public virtual extern paProcessingTypes ProcessingType { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		/// <summary>
		/// StartTime crosses as an automation DATE.
		/// </summary>
		[DispId(0x68030013)]
		public virtual extern System.DateTime StartTime { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030014)]
		public virtual extern int TimeInterval { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030015)]
		public virtual extern paTimePeriods TIMEPERIOD { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030016)]
		public virtual extern string MinorName { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030017)]
		public virtual extern string MajorName { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030018)]
		public virtual extern paBinTypes BinTypeMinor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030019)]
		public virtual extern paBinTypes BinTypeMajor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001A)]
		public virtual extern paResourceTypes ResourceType { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001B)]
		public virtual extern int BinCount { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001C)]
		public virtual extern string Test { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001D)]
		public virtual extern string Process { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001E)]
		public virtual extern string Part { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x6803001F)]
		public virtual extern int MaximumItems { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030020)]
		public virtual extern DateRangePeriods DateRangePeriod { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030021)]
		public virtual extern int DateRangeInterval { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030022)]
		public virtual extern bool Visible { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(0x68030023)]
		public virtual extern bool Border { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		
		// The events of __ParetoChart; the runtime hands adding and removing a handler to __ParetoChart_EventProvider.
		public virtual extern event __ParetoChart_ClickEventHandler Click;
		/// <summary>
		/// The events forward to __ParetoChart members with the same names. The delegate types are
		/// declared after this class.
		/// </summary>
		public virtual extern event __ParetoChart_DblClickEventHandler DblClick;
		public virtual extern event __ParetoChart_KeydownEventHandler Keydown;
		public virtual extern event __ParetoChart_KeyPressEventHandler KeyPress;
		public virtual extern event __ParetoChart_KeyUpEventHandler KeyUp;
		
		/// <summary>
		/// Ids match _ParetoChart: Refresh 0x60030031, CopyMeta 0x60030035, PlayMeta 0x60030036,
		/// each one lower than on the other two charts.
		/// </summary>
		[DispId(0x60030031)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Refresh();
		
		[DispId(0x60030035)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool CopyMeta();
		
		/// <summary>
		/// The device context handle and four position values are all passed as 32-bit integers.
		/// The bool is the native result.
		/// </summary>
		[DispId(0x60030036)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool PlayMeta(
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int hDC, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Left, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Top, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Width, 
			[MarshalAs(UnmanagedType.I4)] [System.Runtime.InteropServices.In] int Height);
	}
	
	/// <summary>
	/// Delegates for the Pareto chart's events, hidden from COM, each mirroring a member of
	/// __ParetoChart.
	/// </summary>
	[ComVisible(false)]
	public delegate void __ParetoChart_ClickEventHandler();
	
	[ComVisible(false)]
	public delegate void __ParetoChart_DblClickEventHandler();
	
	/// <summary>
	/// KeyCode and Shift are in/out 16-bit values. Each handler in a multicast chain sees the
	/// values left by the one before, and the last values return to the control.
	/// </summary>
	[ComVisible(false)]
	public delegate void __ParetoChart_KeydownEventHandler(
		[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyCode, 
		[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short Shift);
	
	/// <summary>
	/// One in/out 16-bit character code, as with KeyPress on the other charts.
	/// </summary>
	[ComVisible(false)]
	public delegate void __ParetoChart_KeyPressEventHandler(
		[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyAscii);
	
	/// <summary>
	/// Same in/out pair as the Keydown delegate, mirroring KeyUp at DispId 5.
	/// </summary>
	[ComVisible(false)]
	public delegate void __ParetoChart_KeyUpEventHandler(
		[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short KeyCode, 
		[MarshalAs(UnmanagedType.I2)] [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short Shift);
}
