/*
 * Hosts a COM ActiveX chart control inside Windows Forms by deriving from AxHost and exposing the
 * control's properties, methods and events as .NET members. AxHost creates the control from the
 * CLSID passed to the constructor. AttachInterfaces then casts the live control to
 * solneRa._ControlChart and stores it in ocx, and CreateSink connects an
 * AxControlChartEventMulticaster to the control's __ControlChart connection point. Every property
 * and method reads ocx, throws InvalidActiveXStateException while it is still null, and otherwise
 * forwards the call unchanged. Five events are raised through internal RaiseOn methods, and three
 * small argument classes with their delegates carry key event data.
 */
namespace AxsolneRa
{


using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Runtime.InteropServices;

/// <summary>
///This class contains the ActiveX control AxControlChart
///</summary>


[DefaultEvent("ClickEvent"), AxHost.ClsidAttribute("{40208fd9-6ef9-4b8c-bffd-bdf1d06f48e0}"), DesignTimeVisible(true)]
public  class AxControlChart : AxHost
{
  /// <summary>
  /// Typed COM interface of the hosted control, set only in AttachInterfaces. It stays null before
  /// the control exists or if the cast there fails, and every member below checks it before use.
  /// </summary>
  private solneRa._ControlChart  ocx;

  
  ///<summary>
  ///This Event is fired whenever the AxControlChart is clicked.
  ///</summary> 
  public event EventHandler ClickEvent;


  /// <summary>
  /// Plain EventHandler event like ClickEvent; its only raiser is RaiseOnDblClick, which passes
  /// through whatever sender and EventArgs it receives.
  /// </summary>
  public event EventHandler DblClick;


  /// <summary>
  /// Uses the custom delegate declared after this class, so handlers receive a
  /// __ControlChart_KeydownEvent with keyCode and shift instead of standard Windows Forms
  /// KeyEventArgs.
  /// </summary>
  public event __ControlChart_KeydownEventHandler KeydownEvent;


  /// <summary>
  /// Handlers receive a __ControlChart_KeyPressEvent carrying a single short, keyAscii.
  /// </summary>
  public event __ControlChart_KeyPressEventHandler KeyPressEvent;


  /// <summary>
  /// Same argument shape as KeydownEvent (keyCode and shift), but with its own argument class and
  /// delegate type.
  /// </summary>
  public event __ControlChart_KeyUpEventHandler KeyUpEvent;


  /// <summary>
  /// Sink object given to the connection point in CreateSink; it is constructed with a reference to
  /// this control.
  /// </summary>
  private AxControlChartEventMulticaster eventMulticaster;
  
  /// <summary>
  /// An OCX Connection Point cookie.
  /// </summary>
  private AxHost.ConnectionPointCookie cookie;
  


  //Constructor.
  public AxControlChart():base("40208fd9-6ef9-4b8c-bffd-bdf1d06f48e0")
  {
  }
  
  /// <summary>
  /// Hidden serialization keeps the Windows Forms designer from writing this property into
  /// generated form code, so its value has to be set at run time after the control exists. Every
  /// property below follows the same pattern.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027105)]	
  public virtual bool Border
  {
    // Reading the property before the ActiveX control is attached raises
    // InvalidActiveXStateException tagged PropertyGet, not a NullReferenceException.
    get
	{
      // ocx is null until AttachInterfaces has cast the control, so this check is what turns early
      // access into the AxHost state exception.
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Border",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		// The value comes straight from the COM control on every read; nothing is cached in this
		// class.
		return ocx.Border;

	}

    // Setters use the same null check, reported as PropertySet, so a failed write can be told
    // apart from a failed read.
    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Border",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		// The value is forwarded without validation; any rejection comes from the COM control
		// itself.
		ocx.Border =  value;

	}
  }
  

  /// <summary>
  /// Reads and writes ocx.Visible. A member named Visible here would hide the Control.Visible that
  /// AxHost inherits, so this one carries the Ctl prefix and the two stay separate.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027104)]	
  public virtual bool CtlVisible
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlVisible",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		// Reports the COM control's own visibility flag, which can differ from the Windows Forms
		// Visible of the host window.
		return ocx.Visible;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlVisible",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.Visible =  value;

	}
  }
  

  /// <summary>
  /// No range check happens here: any int, including zero or a negative value, is passed to the
  /// control as is.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027103)]	
  public virtual int DateRangeInterval
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DateRangeInterval",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.DateRangeInterval;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DateRangeInterval",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.DateRangeInterval =  value;

	}
  }
  

  /// <summary>
  /// Takes an enum type from the solneRa interop library. C# lets a cast put an undefined numeric
  /// value into an enum, and such a value is forwarded unchecked.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027102)]	
  public virtual solneRa.DateRangePeriods DateRangePeriod
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DateRangePeriod",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.DateRangePeriod;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DateRangePeriod",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.DateRangePeriod =  value;

	}
  }
  

  /// <summary>
  /// Forwarded without bounds checking, so zero or negative counts reach the control unchanged.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027101)]	
  public virtual int MaximumItems
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MaximumItems",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.MaximumItems;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MaximumItems",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.MaximumItems =  value;

	}
  }
  

  /// <summary>
  /// The string, including null or empty, is forwarded as given. Process and Test below behave the
  /// same way.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027100)]	
  public virtual string Part
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Part",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.Part;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Part",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.Part =  value;

	}
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027099)]	
  public virtual string Process
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Process",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.Process;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Process",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.Process =  value;

	}
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027098)]	
  public virtual string Test
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Test",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.Test;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Test",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.Test =  value;

	}
  }
  

  /// <summary>
  /// Shares the ccMarkerTypes enum with ShowAlarmMarkers, so both properties accept the same set of
  /// values.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027097)]	
  public virtual solneRa.ccMarkerTypes ShowLimitMarkers
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowLimitMarkers",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.ShowLimitMarkers;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowLimitMarkers",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.ShowLimitMarkers =  value;

	}
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027096)]	
  public virtual solneRa.ccMarkerTypes ShowAlarmMarkers
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowAlarmMarkers",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.ShowAlarmMarkers;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowAlarmMarkers",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.ShowAlarmMarkers =  value;

	}
  }
  

  /// <summary>
  /// ShowAxisLabels, ShowAxisTitle and ShowGridLines all take gpGraphAxis, so one enum value type
  /// selects axes for labels, titles and grid lines.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027095)]	
  public virtual solneRa.gpGraphAxis ShowAxisLabels
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowAxisLabels",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.ShowAxisLabels;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowAxisLabels",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.ShowAxisLabels =  value;

	}
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027094)]	
  public virtual solneRa.gpGraphAxis ShowAxisTitle
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowAxisTitle",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.ShowAxisTitle;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowAxisTitle",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.ShowAxisTitle =  value;

	}
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027093)]	
  public virtual solneRa.gpGraphAxis ShowGridLines
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowGridLines",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.ShowGridLines;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowGridLines",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.ShowGridLines =  value;

	}
  }
  

  /// <summary>
  /// Typed object, so the compiler accepts any value; whether it is usable is only decided by the
  /// COM control at run time. Language, DataSelect, CCProcessing and CCDisplay work the same way.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027092)]	
  public virtual object Database
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Database",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.Database;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Database",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.Database =  value;

	}
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027091)]	
  public virtual object Language
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Language",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.Language;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Language",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.Language =  value;

	}
  }
  

  /// <summary>
  /// ShowGraph1 to ShowGraph3, PrecisionGraph1 to PrecisionGraph3 and Graph1Type to Graph3Type form
  /// three parallel settings, one set per graph number, each forwarded separately.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027090)]	
  public virtual bool ShowGraph1
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowGraph1",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.ShowGraph1;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowGraph1",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.ShowGraph1 =  value;

	}
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027089)]	
  public virtual bool ShowGraph2
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowGraph2",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.ShowGraph2;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowGraph2",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.ShowGraph2 =  value;

	}
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027088)]	
  public virtual bool ShowGraph3
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowGraph3",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.ShowGraph3;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowGraph3",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.ShowGraph3 =  value;

	}
  }
  

  /// <summary>
  /// Plain int forwarded without limits, for example 2 goes through as 2 and -1 as -1.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027087)]	
  public virtual int PrecisionGraph1
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PrecisionGraph1",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.PrecisionGraph1;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PrecisionGraph1",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.PrecisionGraph1 =  value;

	}
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027086)]	
  public virtual int PrecisionGraph2
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PrecisionGraph2",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.PrecisionGraph2;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PrecisionGraph2",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.PrecisionGraph2 =  value;

	}
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027085)]	
  public virtual int PrecisionGraph3
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PrecisionGraph3",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.PrecisionGraph3;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PrecisionGraph3",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.PrecisionGraph3 =  value;

	}
  }
  

  /// <summary>
  /// Each graph number has its own enum type (ccGraph1Types, ccGraph2Types, ccGraph3Types), so a
  /// value meant for one graph cannot be assigned to another without a cast.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027084)]	
  public virtual solneRa.ccGraph1Types Graph1Type
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Graph1Type",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.Graph1Type;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Graph1Type",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.Graph1Type =  value;

	}
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027083)]	
  public virtual solneRa.ccGraph2Types Graph2Type
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Graph2Type",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.Graph2Type;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Graph2Type",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.Graph2Type =  value;

	}
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027082)]	
  public virtual solneRa.ccGraph3Types Graph3Type
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Graph3Type",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.Graph3Type;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Graph3Type",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.Graph3Type =  value;

	}
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027081)]	
  public virtual object DataSelect
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DataSelect",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.DataSelect;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DataSelect",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.DataSelect =  value;

	}
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027080)]	
  public virtual object CCProcessing
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CCProcessing",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.CCProcessing;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CCProcessing",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.CCProcessing =  value;

	}
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027079)]	
  public virtual object CCDisplay
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CCDisplay",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.CCDisplay;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CCDisplay",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.CCDisplay =  value;

	}
  }
  

  /// <summary>
  /// Has a getter only, so CCResults can be read from the control but not assigned through this
  /// class.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027078)]	
  public virtual object CCResults
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CCResults",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.CCResults;

	}

   
  }
  

  /// <summary>
  /// Read-only and typed with VBRUN.ScaleModeConstants. Together with the four Scale properties
  /// below, it reports the control's coordinate system without any way to change it here.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027077)]	
  public virtual VBRUN.ScaleModeConstants ScaleMode
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ScaleMode",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.ScaleMode;

	}

   
  }
  

  /// <summary>
  /// ScaleHeight, ScaleLeft, ScaleTop and ScaleWidth are all get-only ints read live from the
  /// control.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027076)]	
  public virtual int ScaleHeight
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ScaleHeight",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.ScaleHeight;

	}

   
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027075)]	
  public virtual int ScaleLeft
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ScaleLeft",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.ScaleLeft;

	}

   
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027074)]	
  public virtual int ScaleTop
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ScaleTop",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.ScaleTop;

	}

   
  }
  

  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027073)]	
  public virtual int ScaleWidth
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ScaleWidth",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.ScaleWidth;

	}

   
  }
  

  /// <summary>
  /// A double with both accessors; like the others it is forwarded without a range check, so zero
  /// or negative factors reach the control.
  /// </summary>
  [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
  [DispId(1745027072)]	
  public virtual double SizeFactor
  {
    get
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SizeFactor",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
		return ocx.SizeFactor;

	}

    set
	{
      if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SizeFactor",
																							System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
		ocx.SizeFactor =  value;

	}
  }
  

  /// <summary>
  /// Invokes the PlayMeta method on With Events member, that is a proxy for the Ocx object.
  /// </summary>
  /// <param name="hDC"> A Integer indicating the hDC to use for playing the metafile.</param>
  /// <param name="left"> A Integer indicating the left coordinate to use to play the metafile.</param>
  /// <param name="top"> A Integer indicating the top coordinate to use to play the metafile.</param>
  /// <param name="width"> A Integer indicating the width to use to play the metafile.</param>
  /// <param name="height"> A Integer indicating the height to use to play the metafile.</param>
  public virtual bool PlayMeta(int hDC, int left, int top, int width, int height)
  {
    // Methods report the failure as MethodInvoke, so callers can tell it apart from a property
    // failure through the exception's invoke kind.
    if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PlayMeta",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
	bool rc;
	// All five ints go to the control unchanged, and its bool result is returned as is.
	rc = ocx.PlayMeta(hDC, left, top, width, height);
	return rc;
	 
  }
  

  /// <summary>
  /// Invokes the Refresh method on With Events member, that is a proxy for the Ocx object.
  /// </summary>
  public virtual void Refresh()
  {
    // Declared without override, so it hides Control.Refresh: a call through a Control or AxHost
    // reference runs the base method, while a call typed as AxControlChart reaches the COM
    // control's Refresh.
    if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Refresh",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
	ocx.Refresh();
	 
  }
  

  /// <summary>
  /// Invokes the CopyMeta method on With Events member, that is a proxy for the Ocx object.
  /// </summary>
  public virtual bool CopyMeta()
  {
    // Takes no arguments and returns the control's bool result directly.
    if(ocx == null)
			throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CopyMeta",
																						System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
	bool rc;
	rc = ocx.CopyMeta();
	return rc;
	 
  }
  

  
  
  /// <summary>
  /// Hooks the user defined events from the c/servers object described within the OCX.
  /// </summary>
  protected override void CreateSink()
  {
    // Runs after AttachInterfaces has set ocx, which the cookie construction below needs. Any
    // exception from either step ends in the catch, leaving events unconnected.
    try
    {
        //Hooks up the user defined events to the event delegate.
        this.eventMulticaster = new AxControlChartEventMulticaster(this);
        // Registers the multicaster as a sink for the __ControlChart event interface on the
        // control; the cookie is kept so DetachSink can undo the link.
        this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(solneRa.__ControlChart));
    }
    catch(System.Exception e)
 	{
    } 
  }
  
  /// <summary>
  /// Cleans up the events.
  /// </summary>
  protected override void DetachSink()
  {
    // Disconnect needs the cookie from CreateSink. If that step never set it, the resulting
    // exception ends in this catch as well.
    try
    {
        //disconnect from connection point.
        this.cookie.Disconnect();
    }
    catch(System.Exception e)
    {
    }
  }
  
  /// <summary>
  /// Attaches interfaces from the COM server(this.Ocx) to the proxy.
  /// </summary>
  protected override void AttachInterfaces()
  {
    try
    {
      // GetOcx returns the control's raw COM object, and the cast picks the _ControlChart
      // interface. If the cast throws, ocx keeps its previous value.
      this.ocx = (solneRa._ControlChart)this.GetOcx();
    }
    catch(System.Exception e)
    {
    }
  }
    
  //Raises event: ClickEvent
  internal void RaiseOnClickEvent(object sender, EventArgs e)
  {
    // Testing for null skips the call when no handler is attached, so an event with no subscribers
    // raises nothing.
    if(this.ClickEvent != null)
    {
      ClickEvent(sender, e);
    }
  }


  //Raises event: DblClick
  internal void RaiseOnDblClick(object sender, EventArgs e)
  {
    // Same pattern as RaiseOnClickEvent; sender and e are handed through unchanged.
    if(this.DblClick != null)
    {
      DblClick(sender, e);
    }
  }


  //Raises event: KeydownEvent
  internal void RaiseOnKeydownEvent(object sender, __ControlChart_KeydownEvent e)
  {
    // Nothing in this class calls these methods; they are internal so other code in the same
    // assembly can forward the control's events here.
    if(this.KeydownEvent != null)
    {
      KeydownEvent(sender, e);
    }
  }


  //Raises event: KeyPressEvent
  internal void RaiseOnKeyPressEvent(object sender, __ControlChart_KeyPressEvent e)
  {
    // Passes the __ControlChart_KeyPressEvent object itself, so every handler sees the same
    // instance.
    if(this.KeyPressEvent != null)
    {
      KeyPressEvent(sender, e);
    }
  }


  //Raises event: KeyUpEvent
  internal void RaiseOnKeyUpEvent(object sender, __ControlChart_KeyUpEvent e)
  {
    // Handlers are invoked in subscription order by the multicast delegate.
    if(this.KeyUpEvent != null)
    {
      KeyUpEvent(sender, e);
    }
  }


}


  

  //Event Delegate for Event KeydownEvent
  public delegate void __ControlChart_KeydownEventHandler(object sender, __ControlChart_KeydownEvent e);


  //Class to package parameter data for event dispatching.
  public class __ControlChart_KeydownEvent
  {
  
    /// <summary>
    /// Public mutable fields rather than properties, so every handler in the chain shares and can
    /// change the same values.
    /// </summary>
    public short keyCode;
    public short shift;

    /// <summary>
    /// Copies both shorts into the fields; no checks are made on either value.
    /// </summary>
    public __ControlChart_KeydownEvent(short keyCode, short shift)
    {
      this.keyCode = keyCode; 
      this.shift = shift; 
    }
  }
  //Event Delegate for Event KeyPressEvent
  public delegate void __ControlChart_KeyPressEventHandler(object sender, __ControlChart_KeyPressEvent e);


  //Class to package parameter data for event dispatching.
  public class __ControlChart_KeyPressEvent
  {
  
    /// <summary>
    /// Single public field; like the other argument classes it does not derive from EventArgs.
    /// </summary>
    public short keyAscii;

    /// <summary>
    /// Stores the given short as is.
    /// </summary>
    public __ControlChart_KeyPressEvent(short keyAscii)
    {
      this.keyAscii = keyAscii; 
    }
  }
  //Event Delegate for Event KeyUpEvent
  public delegate void __ControlChart_KeyUpEventHandler(object sender, __ControlChart_KeyUpEvent e);


  //Class to package parameter data for event dispatching.
  public class __ControlChart_KeyUpEvent
  {
  
    /// <summary>
    /// Same layout as __ControlChart_KeydownEvent, kept as a separate type so KeyUpEvent has its
    /// own argument and delegate types.
    /// </summary>
    public short keyCode;
    public short shift;

    /// <summary>
    /// Assigns both parameters to their matching fields without conversion.
    /// </summary>
    public __ControlChart_KeyUpEvent(short keyCode, short shift)
    {
      this.keyCode = keyCode; 
      this.shift = shift; 
    }
  }
  
}
