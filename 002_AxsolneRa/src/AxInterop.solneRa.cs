/*
 * Hosts a COM chart control inside Windows Forms, forwarding its settings and methods and passing
 * its events on to .NET handlers. AxHost creates the COM object from the class id, then calls
 * AttachInterfaces, which casts that object and stores it in ocx, and CreateSink, which builds a
 * sink object and connects it to the object's event connection point; DetachSink drops that
 * connection again. Each property and method works only through ocx, so until AttachInterfaces has
 * stored a usable interface they all fail the same way. The five public events keep their handlers
 * in private delegate fields, and the internal Raise methods invoke those lists.
 */
namespace AxsolneRa
{
    using System;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using solneRa;
    using VBRUN;

    /// <summary>
    /// DefaultEvent makes the Windows Forms designer generate a ClickEvent handler when the control
    /// is double-clicked on a form. The Clsid attribute carries the same class id string that the
    /// constructor passes to AxHost, so the two have to be changed together.
    /// </summary>
    [DefaultEvent("ClickEvent"), DesignTimeVisible(true), AxHost.Clsid("{596d0ca0-d2f2-4713-93e6-ce27497dd93a}")]
    public class AxCapabilityChart : AxHost
    {
        /// <summary>
        /// Sink built in CreateSink with a reference to this wrapper and registered with the COM
        /// connection point. The field keeps it referenced for as long as the wrapper lives.
        /// </summary>
        private AxCapabilityChartEventMulticaster eventMulticaster;
        /// <summary>
        /// Typed COM interface of the hosted control, set only by AttachInterfaces. It is null
        /// before that runs and also when the cast there throws, which is why every member below
        /// tests it before use.
        /// </summary>
        private _CapabilityChart ocx;
        /// <summary>
        /// Connection created in CreateSink and closed by DetachSink. It stays null when either
        /// step in CreateSink throws.
        /// </summary>
        private ConnectionPointCookie cookie;
        /// <summary>
        /// Invocation lists behind the five public events. Each is null until a handler is added
        /// and becomes null again when the last handler is removed, so the Raise methods test for
        /// null before calling.
        /// </summary>
        private EventHandler clickEventHandler;
        private EventHandler dblClickHandler;
        private __CapabilityChart_KeydownEventHandler keydownEventHandler;
        private __CapabilityChart_KeyPressEventHandler keyPressEventHandler;
        private __CapabilityChart_KeyUpEventHandler keyUpEventHandler;

        /// <summary>
        /// AxHost receives the class id here but does not build the COM object in this constructor,
        /// so ocx is still null right after construction and any property access at that point
        /// throws.
        /// </summary>
        public AxCapabilityChart() : base("596d0ca0-d2f2-4713-93e6-ce27497dd93a")
        {
        }

        /// <summary>
        /// DispId binds the property to its COM dispatch member. The Hidden setting, used on every
        /// property in this class, stops the designer from writing a line for it into generated
        /// form code.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027107)]
        public virtual bool Border
        {
            get
            {
                // Throws InvalidActiveXStateException instead of returning a default value. The
                // exception names the property and whether a get or a set was attempted, so a read
                // before attachment is clearly different from a failing call inside the control.
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Border", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // No try or catch here, so an error raised by the COM getter reaches the caller as
                // whatever exception interop produces.
                return this.ocx.Border;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Border", AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The value is assigned straight through and the wrapper keeps no copy of it, so
                // the next get reads it back from the control itself.
                this.ocx.Border = value;
            }
        }

        /// <summary>
        /// Maps to the COM control's own Visible property. Using a separate name leaves
        /// Control.Visible, which shows or hides the host window, as a different setting.
        /// </summary>
        [DispId(1745027106), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool CtlVisible
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CtlVisible", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Reads the control's Visible, not the Control.Visible of this host, so the two
                // can disagree.
                return this.ocx.Visible;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CtlVisible", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Visible = value;
            }
        }

        /// <summary>
        /// Forwarded without a range check, so zero or negative intervals reach the COM object
        /// exactly as given.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027105)]
        public virtual int DateRangeInterval
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DateRangeInterval", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DateRangeInterval;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DateRangeInterval", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DateRangeInterval = value;
            }
        }

        /// <summary>
        /// Uses an enum from the solneRa library. A number cast into this enum that matches no
        /// defined member is not stopped here and is passed on as it is.
        /// </summary>
        [DispId(1745027104), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual DateRangePeriods DateRangePeriod
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DateRangePeriod", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DateRangePeriod;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DateRangePeriod", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DateRangePeriod = value;
            }
        }

        /// <summary>
        /// Any int is sent on unchanged. The wrapper sets no upper or lower limit on the item
        /// count.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027103)]
        public virtual int MaximumItems
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("MaximumItems", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.MaximumItems;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("MaximumItems", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.MaximumItems = value;
            }
        }

        /// <summary>
        /// Strings, including null and empty ones, go to the control as given. Process and Test
        /// below follow the same rule.
        /// </summary>
        [DispId(1745027102), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string Part
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Part", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Part;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Part", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Part = value;
            }
        }

        [DispId(1745027101), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string Process
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Process", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Process;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Process", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Process = value;
            }
        }

        [DispId(1745027100), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string Test
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Test", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Test;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Test", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Test = value;
            }
        }

        /// <summary>
        /// Enum value passed through unchecked, the same as DateRangePeriod.
        /// </summary>
        [DispId(1745027099), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual caFitTypes FitType
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FitType", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FitType;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FitType", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FitType = value;
            }
        }

        [DispId(1745027098), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual caWindowTypes WindowType
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("WindowType", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.WindowType;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("WindowType", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.WindowType = value;
            }
        }

        /// <summary>
        /// WindowSD, WindowMinimum and WindowMaximum each send a single value on their own. The
        /// wrapper keeps no ordering between minimum and maximum, so for example setting
        /// WindowMinimum to 10 while WindowMaximum is 5 is not rejected here.
        /// </summary>
        [DispId(1745027097), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double WindowSD
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("WindowSD", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.WindowSD;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("WindowSD", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.WindowSD = value;
            }
        }

        [DispId(1745027096), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double WindowMinimum
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("WindowMinimum", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.WindowMinimum;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("WindowMinimum", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.WindowMinimum = value;
            }
        }

        [DispId(1745027095), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double WindowMaximum
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("WindowMaximum", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.WindowMaximum;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("WindowMaximum", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.WindowMaximum = value;
            }
        }

        /// <summary>
        /// BinCount and CurveCount take any int, zero and negative included. No validation happens
        /// before the value crosses to COM.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027094)]
        public virtual int BinCount
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("BinCount", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.BinCount;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("BinCount", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.BinCount = value;
            }
        }

        [DispId(1745027093), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int CurveCount
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CurveCount", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CurveCount;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CurveCount", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CurveCount = value;
            }
        }

        /// <summary>
        /// Forwarded as an int without clamping. Reading it returns the control's current value
        /// rather than a stored copy.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027092)]
        public virtual int Precision
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Precision", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Precision;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Precision", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Precision = value;
            }
        }

        /// <summary>
        /// ShowAxisLabels and ShowAxisTitle take a gpGraphAxis value, whereas the other Show
        /// properties below are plain bools.
        /// </summary>
        [DispId(1745027091), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual gpGraphAxis ShowAxisLabels
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ShowAxisLabels", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ShowAxisLabels;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ShowAxisLabels", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ShowAxisLabels = value;
            }
        }

        [DispId(1745027090), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual gpGraphAxis ShowAxisTitle
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ShowAxisTitle", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ShowAxisTitle;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ShowAxisTitle", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ShowAxisTitle = value;
            }
        }

        /// <summary>
        /// ShowGridLines and the three marker switches after it are independent bools. Setting one
        /// never changes the others through this wrapper.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027089)]
        public virtual bool ShowGridLines
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ShowGridLines", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ShowGridLines;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ShowGridLines", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ShowGridLines = value;
            }
        }

        [DispId(1745027088), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool ShowMeanMarker
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ShowMeanMarker", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ShowMeanMarker;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ShowMeanMarker", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ShowMeanMarker = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027087)]
        public virtual bool ShowSDMarkers
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ShowSDMarkers", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ShowSDMarkers;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ShowSDMarkers", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ShowSDMarkers = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027086)]
        public virtual bool ShowSpecMarkers
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ShowSpecMarkers", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ShowSpecMarkers;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ShowSpecMarkers", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ShowSpecMarkers = value;
            }
        }

        /// <summary>
        /// YScaleType and YScaleValue are set separately, and the wrapper does not link them or
        /// enforce an order between the two assignments.
        /// </summary>
        [DispId(1745027085), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual caYScaleTypes YScaleType
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("YScaleType", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.YScaleType;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("YScaleType", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.YScaleType = value;
            }
        }

        [DispId(1745027084), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double YScaleValue
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("YScaleValue", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.YScaleValue;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("YScaleValue", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.YScaleValue = value;
            }
        }

        /// <summary>
        /// Typed object, so any value is handed to the COM interface as it is, with no type check
        /// in this wrapper. Language, DataSelect, CAProcessing and CADisplay below work the same
        /// way.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027083)]
        public virtual object Database
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Database", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Database;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Database", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Database = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027082)]
        public virtual object Language
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Language", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Language;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Language", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Language = value;
            }
        }

        /// <summary>
        /// Whatever object the caller assigns is what the control receives. A getter result's
        /// runtime type is decided by the COM side.
        /// </summary>
        [DispId(1745027081), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual object DataSelect
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DataSelect", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DataSelect;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DataSelect", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DataSelect = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027080)]
        public virtual object CAProcessing
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CAProcessing", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CAProcessing;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CAProcessing", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CAProcessing = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027079)]
        public virtual object CADisplay
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CADisplay", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CADisplay;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CADisplay", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CADisplay = value;
            }
        }

        /// <summary>
        /// Has a getter only, so an assignment fails at compile time. The object comes directly
        /// from the control, and its type is known only at run time.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027078)]
        public virtual object CAResults
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CAResults", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CAResults;
            }
        }

        /// <summary>
        /// Read-only, and typed with an enum from the VBRUN library. ScaleHeight, ScaleLeft,
        /// ScaleTop and ScaleWidth below are read-only too.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027077)]
        public virtual ScaleModeConstants ScaleMode
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ScaleMode", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ScaleMode;
            }
        }

        /// <summary>
        /// Returned as an int exactly as the control reports it. The wrapper does no conversion.
        /// </summary>
        [DispId(1745027076), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int ScaleHeight
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ScaleHeight", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ScaleHeight;
            }
        }

        [DispId(1745027075), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int ScaleLeft
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ScaleLeft", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ScaleLeft;
            }
        }

        [DispId(1745027074), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int ScaleTop
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ScaleTop", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ScaleTop;
            }
        }

        [DispId(1745027073), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int ScaleWidth
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ScaleWidth", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ScaleWidth;
            }
        }

        /// <summary>
        /// Unlike the scale values above, SizeFactor can be written as well as read.
        /// </summary>
        [DispId(1745027072), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double SizeFactor
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SizeFactor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SizeFactor;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SizeFactor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SizeFactor = value;
            }
        }

        /// <summary>
        /// The Synchronized add and remove accessors lock on this instance. Handlers added or
        /// removed from different threads therefore cannot overwrite each other's change to the
        /// shared delegate field. The Event suffix keeps this event apart from Control.Click, whose
        /// handlers are stored elsewhere and are not invoked by RaiseOnClickEvent.
        /// </summary>
        public event EventHandler ClickEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.clickEventHandler += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.clickEventHandler -= value;
            }
        }

        /// <summary>
        /// A plain EventHandler like ClickEvent, but kept in its own field, so removing a click
        /// handler never affects double-click handlers.
        /// </summary>
        public event EventHandler DblClick
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.dblClickHandler += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.dblClickHandler -= value;
            }
        }

        /// <summary>
        /// Uses delegate and argument types from the COM interop library rather than the ones for
        /// Control.KeyDown. Handlers added here are separate from the Control key events.
        /// </summary>
        public event __CapabilityChart_KeydownEventHandler KeydownEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.keydownEventHandler += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.keydownEventHandler -= value;
            }
        }

        /// <summary>
        /// Same locking pattern as the other events. The handler list lives in keyPressEventHandler
        /// only.
        /// </summary>
        public event __CapabilityChart_KeyPressEventHandler KeyPressEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.keyPressEventHandler += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.keyPressEventHandler -= value;
            }
        }

        /// <summary>
        /// Key-up handlers are stored apart from key-down and key-press handlers, so each of the
        /// three can be wired up alone.
        /// </summary>
        public event __CapabilityChart_KeyUpEventHandler KeyUpEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.keyUpEventHandler += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.keyUpEventHandler -= value;
            }
        }

        /// <summary>
        /// Calls the control's CopyMeta and returns its bool result unchanged. With ocx null, the
        /// exception reports a method invocation rather than a property access.
        /// </summary>
        public virtual bool CopyMeta()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("CopyMeta", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.CopyMeta();
        }

        /// <summary>
        /// All five arguments go to the control unchanged. There is no bounds check, so zero or
        /// negative width and height reach COM as given, for example PlayMeta(dc, 0, 0, 0, 0).
        /// </summary>
        public virtual bool PlayMeta(int hDC, int left, int top, int width, int height)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("PlayMeta", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.PlayMeta(hDC, left, top, width, height);
        }

        /// <summary>
        /// Declared virtual without override, so it hides Control.Refresh. A call made through a
        /// Control or AxHost reference runs the base Refresh, and only a call through this type
        /// forwards to the COM control.
        /// </summary>
        public virtual void Refresh()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Refresh", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Refresh();
        }

        /// <summary>
        /// AxHost calls this to hook up events. The empty catch absorbs any exception from either
        /// step, which leaves cookie unset and no connection made, and gives no error to the
        /// caller.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                this.eventMulticaster = new AxCapabilityChartEventMulticaster(this);
                // Connects the sink to the control's connection point for the __CapabilityChart
                // event interface. It needs ocx to be set already, since ocx is the event source
                // passed in.
                this.cookie = new ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(__CapabilityChart));
            }
            catch
            {
            }
        }

        /// <summary>
        /// Disconnecting stops the COM object from calling the sink. The try also absorbs the
        /// exception raised when cookie was never set because CreateSink failed.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                this.cookie.Disconnect();
            }
            catch
            {
            }
        }

        /// <summary>
        /// AxHost calls this once its COM object exists, so that the wrapper can store the
        /// interface it will use.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                // GetOcx returns the COM object as a plain object. The cast throws when that
                // object does not support this interface, and the empty catch then leaves ocx
                // null, so every later member call throws InvalidActiveXStateException.
                this.ocx = (_CapabilityChart) base.GetOcx();
            }
            catch
            {
            }
        }

        /// <summary>
        /// Internal, so only code in this assembly can raise the event. It does nothing when no
        /// handler is attached and passes sender and e through unchanged.
        /// </summary>
        internal void RaiseOnClickEvent(object sender, EventArgs e)
        {
            if (this.clickEventHandler != null)
            {
                this.clickEventHandler(sender, e);
            }
        }

        /// <summary>
        /// Same as RaiseOnClickEvent, but for the double-click handler list. Click handlers are not
        /// called.
        /// </summary>
        internal void RaiseOnDblClick(object sender, EventArgs e)
        {
            if (this.dblClickHandler != null)
            {
                this.dblClickHandler(sender, e);
            }
        }

        /// <summary>
        /// Hands the same argument object to every key-down handler in the order they were added.
        /// If one handler throws, the handlers after it do not run and the exception goes back to
        /// the caller.
        /// </summary>
        internal void RaiseOnKeydownEvent(object sender, __CapabilityChart_KeydownEvent e)
        {
            if (this.keydownEventHandler != null)
            {
                this.keydownEventHandler(sender, e);
            }
        }

        /// <summary>
        /// Key-press handlers receive the argument object unchanged, so a change one handler makes
        /// to it is visible to the handlers that follow.
        /// </summary>
        internal void RaiseOnKeyPressEvent(object sender, __CapabilityChart_KeyPressEvent e)
        {
            if (this.keyPressEventHandler != null)
            {
                this.keyPressEventHandler(sender, e);
            }
        }

        /// <summary>
        /// Follows the same null test and in-order call as the other Raise methods, using the
        /// key-up handler list.
        /// </summary>
        internal void RaiseOnKeyUpEvent(object sender, __CapabilityChart_KeyUpEvent e)
        {
            if (this.keyUpEventHandler != null)
            {
                this.keyUpEventHandler(sender, e);
            }
        }
    }
}
