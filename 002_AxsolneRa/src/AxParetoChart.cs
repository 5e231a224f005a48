/*
 * Wraps a COM ActiveX chart control so it can be placed on Windows Forms: AxParetoChart derives
 * from AxHost and forwards each property, method and event to the underlying control. AxHost
 * creates the COM object from the CLSID passed to the constructor, then calls AttachInterfaces,
 * which stores the control's _ParetoChart interface in ocx. Every property and method reads ocx
 * first and throws InvalidActiveXStateException while it is null, so none of them work before the
 * control has been created or after attaching failed. CreateSink registers an
 * AxParetoChartEventMulticaster on the control's __ParetoChart event interface through a
 * ConnectionPointCookie, and DetachSink disconnects it again. Handlers added to the five public
 * events are held in delegate fields and run by the internal Raise methods.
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
    /// DesignTimeVisible lets the designer show the control, and DefaultEvent makes ClickEvent the
    /// event the designer wires up by default, so that string must match the event's name exactly.
    /// The GUID in ClsidAttribute is the same one the constructor passes to AxHost, and the two
    /// must stay identical for design time and run time to refer to the same COM class.
    /// </summary>
    [DesignTimeVisible(true), DefaultEvent("ClickEvent"), AxHost.ClsidAttribute("{3b14d8f6-d2d8-4a2c-8c2c-29adfb15d87e}")]
    public class AxParetoChart : AxHost
    {
        /// <summary>
        /// The only route to the COM object. It is null until AttachInterfaces casts GetOcx() to
        /// _ParetoChart, and stays null if that cast fails. Every member checks it before use.
        /// </summary>
        private _ParetoChart ocx;
        /// <summary>
        /// Created in CreateSink with a reference to this control, and registered with the COM
        /// connection point as the object that receives the control's events.
        /// </summary>
        private AxParetoChartEventMulticaster eventMulticaster;
        /// <summary>
        /// Result of connecting the multicaster in CreateSink. DetachSink calls Disconnect on it.
        /// If CreateSink failed, it stays null.
        /// </summary>
        private ConnectionPointCookie cookie;
        /// <summary>
        /// Each event keeps its handlers in one of these delegate fields. A field is null while the
        /// event has no handlers, and the Raise methods test for that before invoking.
        /// </summary>
        private EventHandler onClickEventDelegate;
        private EventHandler onDblClickDelegate;
        /// <summary>
        /// The three key events use handler delegate types from the referenced interop library, and
        /// their arguments are the matching __ParetoChart_Key…Event classes, not EventArgs.
        /// </summary>
        private __ParetoChart_KeydownEventHandler onKeydownEventDelegate;
        private __ParetoChart_KeyPressEventHandler onKeyPressEventDelegate;
        private __ParetoChart_KeyUpEventHandler onKeyUpEventDelegate;

        /// <summary>
        /// Passes the CLSID without braces to AxHost, which uses it to create the COM object. The
        /// constructor does nothing else, so ocx is still null when it returns.
        /// </summary>
        public AxParetoChart() : base("3b14d8f6-d2d8-4a2c-8c2c-29adfb15d87e")
        {
        }

        /// <summary>
        /// DispId gives the member's dispatch ID on the control's interface. The IDs count down
        /// from 0x68030023 for Border to 0x68030000 for ScaleWidth, one per property, with no
        /// repeats. Hidden serialization means the Forms designer writes no assignment for this
        /// property, so it has to be set in code once the control exists.
        /// </summary>
        [
            DispId(0x68030023), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual bool Border
        {
            get
            {
                // Guard used by every member: if AttachInterfaces has not run, or its cast failed,
                // the call raises InvalidActiveXStateException carrying the member name and
                // whether it was a get, set or method call, instead of a NullReferenceException.
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("Border", ActiveXInvokeKind.PropertyGet);
                }
                // Reads straight from the COM object each time. The wrapper caches nothing, so two
                // reads can differ if the control changes the value itself.
                return this.ocx.Border;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("Border", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Border = value;
            }
        }

        /// <summary>
        /// Control already defines Visible, so the ActiveX control's own Visible flag is exposed
        /// under this name. Setting it writes ocx.Visible directly and does not go through
        /// Control.Visible.
        /// </summary>
        [
            DispId(0x68030022), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual bool CtlVisible
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("CtlVisible", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Visible;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("CtlVisible", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Visible = value;
            }
        }

        /// <summary>
        /// The wrapper checks no range, so zero or negative values reach the control unchanged. A
        /// failing HRESULT from the control comes back to the caller as an exception raised by COM
        /// interop.
        /// </summary>
        [
            DispId(0x68030021), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual int DateRangeInterval
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("DateRangeInterval", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DateRangeInterval;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("DateRangeInterval", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DateRangeInterval = value;
            }
        }

        /// <summary>
        /// DateRangePeriods comes from the referenced interop library. An int cast to this enum is
        /// forwarded even if it matches no defined member.
        /// </summary>
        [
            DispId(0x68030020), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual DateRangePeriods DateRangePeriod
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("DateRangePeriod", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DateRangePeriod;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("DateRangePeriod", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DateRangePeriod = value;
            }
        }

        /// <summary>
        /// An int forwarded without checks, like DateRangeInterval.
        /// </summary>
        [
            DispId(0x6803001f), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual int MaximumItems
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("MaximumItems", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.MaximumItems;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("MaximumItems", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.MaximumItems = value;
            }
        }

        /// <summary>
        /// A string forwarded as given, so null is passed to the control unchanged.
        /// </summary>
        [
            DispId(0x6803001e), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual string Part
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("Part", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Part;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("Part", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Part = value;
            }
        }

        /// <summary>
        /// A string forwarded as given, with no trimming or validation in the wrapper.
        /// </summary>
        [
            DispId(0x6803001d), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual string Process
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("Process", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Process;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("Process", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Process = value;
            }
        }

        /// <summary>
        /// Same string pass-through as Part and Process.
        /// </summary>
        [
            DispId(0x6803001c), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual string Test
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("Test", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Test;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("Test", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Test = value;
            }
        }

        /// <summary>
        /// An int forwarded without a range check, so values such as 0 or -1 reach the control.
        /// </summary>
        [
            DispId(0x6803001b), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual int BinCount
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("BinCount", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.BinCount;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("BinCount", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.BinCount = value;
            }
        }

        /// <summary>
        /// Uses the paResourceTypes enum from the solneRa interop library. Undefined values are not
        /// rejected here.
        /// </summary>
        [
            DispId(0x6803001a), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual paResourceTypes ResourceType
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ResourceType", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ResourceType;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ResourceType", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ResourceType = value;
            }
        }

        /// <summary>
        /// BinTypeMajor and BinTypeMinor share the paBinTypes enum but are separate properties.
        /// Setting one leaves the other as it was in the wrapper.
        /// </summary>
        [
            DispId(0x68030019), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual paBinTypes BinTypeMajor
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("BinTypeMajor", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.BinTypeMajor;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("BinTypeMajor", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.BinTypeMajor = value;
            }
        }

        /// <summary>
        /// Minor counterpart of BinTypeMajor, using the same enum type and its own dispatch ID.
        /// </summary>
        [
            DispId(0x68030018), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual paBinTypes BinTypeMinor
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("BinTypeMinor", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.BinTypeMinor;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("BinTypeMinor", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.BinTypeMinor = value;
            }
        }

        /// <summary>
        /// A string forwarded as given. It is independent of MinorName as far as this wrapper goes.
        /// </summary>
        [
            DispId(0x68030017), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual string MajorName
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("MajorName", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.MajorName;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("MajorName", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.MajorName = value;
            }
        }

        /// <summary>
        /// Minor counterpart of MajorName, again a plain string pass-through.
        /// </summary>
        [
            DispId(0x68030016), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual string MinorName
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("MinorName", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.MinorName;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("MinorName", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.MinorName = value;
            }
        }

        /// <summary>
        /// The name keeps the casing the control's interface uses. Its type is the paTimePeriods
        /// enum.
        /// </summary>
        [
            DispId(0x68030015), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual paTimePeriods TIMEPERIOD
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("TIMEPERIOD", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.TIMEPERIOD;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("TIMEPERIOD", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.TIMEPERIOD = value;
            }
        }

        /// <summary>
        /// An int forwarded without validation.
        /// </summary>
        [
            DispId(0x68030014), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual int TimeInterval
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("TimeInterval", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.TimeInterval;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("TimeInterval", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.TimeInterval = value;
            }
        }

        /// <summary>
        /// DateTime is converted by COM interop on its way to and from the control. The wrapper
        /// does no conversion of its own.
        /// </summary>
        [
            DispId(0x68030013), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual DateTime StartTime
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("StartTime", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.StartTime;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("StartTime", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.StartTime = value;
            }
        }

        /// <summary>
        /// Uses the paProcessingTypes enum, forwarded unchecked.
        /// </summary>
        [
            DispId(0x68030012), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual paProcessingTypes ProcessingType
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ProcessingType", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ProcessingType;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ProcessingType", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ProcessingType = value;
            }
        }

        /// <summary>
        /// Uses the paAccumulationTypes enum, forwarded unchecked.
        /// </summary>
        [
            DispId(0x68030011), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual paAccumulationTypes AccumulationType
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("AccumulationType", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.AccumulationType;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("AccumulationType", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.AccumulationType = value;
            }
        }

        /// <summary>
        /// A bool flag, forwarded as is.
        /// </summary>
        [
            DispId(0x68030010), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual bool ShowEmptyBins
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ShowEmptyBins", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ShowEmptyBins;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ShowEmptyBins", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ShowEmptyBins = value;
            }
        }

        /// <summary>
        /// A double with no range check, so 150 or -1 is passed on unchanged.
        /// </summary>
        [
            DispId(0x6803000f), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual double MaxPercent
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("MaxPercent", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.MaxPercent;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("MaxPercent", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.MaxPercent = value;
            }
        }

        /// <summary>
        /// ShowAxisLabels and ShowAxisTitle both use the gpGraphAxis type but are separate
        /// settings.
        /// </summary>
        [
            DispId(0x6803000e), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual gpGraphAxis ShowAxisLabels
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ShowAxisLabels", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ShowAxisLabels;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ShowAxisLabels", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ShowAxisLabels = value;
            }
        }

        /// <summary>
        /// Same gpGraphAxis type as ShowAxisLabels, with its own dispatch ID.
        /// </summary>
        [
            DispId(0x6803000d), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual gpGraphAxis ShowAxisTitle
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ShowAxisTitle", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ShowAxisTitle;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ShowAxisTitle", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ShowAxisTitle = value;
            }
        }

        /// <summary>
        /// A bool flag, forwarded as is.
        /// </summary>
        [
            DispId(0x6803000c), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual bool ShowGridLines
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ShowGridLines", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ShowGridLines;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ShowGridLines", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ShowGridLines = value;
            }
        }

        /// <summary>
        /// A double forwarded without validation. Zero or negative values reach the control.
        /// </summary>
        [
            DispId(0x6803000b), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual double SizeFactor
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("SizeFactor", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SizeFactor;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("SizeFactor", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SizeFactor = value;
            }
        }

        /// <summary>
        /// Typed as object, so the compiler accepts any value. Whether the control accepts it is
        /// only decided when the set call runs, and a rejection comes back as an exception.
        /// </summary>
        [
            DispId(0x6803000a), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual object Database
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("Database", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Database;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("Database", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Database = value;
            }
        }

        /// <summary>
        /// An object pass-through like Database. Any reference, including null, is forwarded.
        /// </summary>
        [
            DispId(0x68030009), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual object Language
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("Language", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Language;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("Language", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Language = value;
            }
        }

        /// <summary>
        /// An object pass-through. The compiler does no type checking here.
        /// </summary>
        [
            DispId(0x68030008), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual object DataSelect
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("DataSelect", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DataSelect;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("DataSelect", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DataSelect = value;
            }
        }

        /// <summary>
        /// An object pass-through, settable like the other object properties.
        /// </summary>
        [
            DispId(0x68030007), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual object PAProcessing
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("PAProcessing", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.PAProcessing;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("PAProcessing", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.PAProcessing = value;
            }
        }

        /// <summary>
        /// An object pass-through, settable like the other object properties.
        /// </summary>
        [
            DispId(0x68030006), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual object PADisplay
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("PADisplay", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.PADisplay;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("PADisplay", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.PADisplay = value;
            }
        }

        /// <summary>
        /// Has only a getter, so assigning to it does not compile. The value comes from the control
        /// on every read.
        /// </summary>
        [
            DispId(0x68030005), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual object PAResults
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("PAResults", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.PAResults;
            }
        }

        /// <summary>
        /// Read-only, typed with ScaleModeConstants from the VBRUN library.
        /// </summary>
        [
            DispId(0x68030004), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public virtual ScaleModeConstants ScaleMode
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ScaleMode", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ScaleMode;
            }
        }

        /// <summary>
        /// ScaleHeight, ScaleLeft, ScaleTop and ScaleWidth are read-only ints read from the control
        /// on each access. Their attributes list DesignerSerializationVisibility first, which has
        /// no effect on behavior.
        /// </summary>
        [
            DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x68030003)
        ]
        public virtual int ScaleHeight
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ScaleHeight", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ScaleHeight;
            }
        }

        /// <summary>
        /// Read-only, with nothing cached.
        /// </summary>
        [
            DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x68030002)
        ]
        public virtual int ScaleLeft
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ScaleLeft", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ScaleLeft;
            }
        }

        /// <summary>
        /// Read-only, with nothing cached.
        /// </summary>
        [
            DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x68030001)
        ]
        public virtual int ScaleTop
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ScaleTop", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ScaleTop;
            }
        }

        /// <summary>
        /// Read-only. 0x68030000 is the lowest dispatch ID among the properties here.
        /// </summary>
        [
            DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x68030000)
        ]
        public virtual int ScaleWidth
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ScaleWidth", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ScaleWidth;
            }
        }

        /// <summary>
        /// Synchronized accessors lock on this instance, so concurrent add and remove calls cannot
        /// overwrite each other's result. Combining with a null field returns the new handler.
        /// Adding handler h twice makes it run twice per click, and one Remove(h) then takes out
        /// only the last copy, leaving one. Removing the last handler sets the field back to null.
        /// </summary>
        public event EventHandler ClickEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onClickEventDelegate = (EventHandler) Delegate.Combine(this.onClickEventDelegate, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onClickEventDelegate = (EventHandler) Delegate.Remove(this.onClickEventDelegate, value);
            }
        }

        /// <summary>
        /// Same locked add/remove pattern as ClickEvent, using a plain EventHandler.
        /// </summary>
        public event EventHandler DblClick
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onDblClickDelegate = (EventHandler) Delegate.Combine(this.onDblClickDelegate, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onDblClickDelegate = (EventHandler) Delegate.Remove(this.onDblClickDelegate, value);
            }
        }

        /// <summary>
        /// The key events use the same locked Combine/Remove pattern, but with the interop handler
        /// types, so subscribers receive the control's own event argument classes.
        /// </summary>
        public event __ParetoChart_KeydownEventHandler KeydownEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onKeydownEventDelegate = (__ParetoChart_KeydownEventHandler) Delegate.Combine(this.onKeydownEventDelegate, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onKeydownEventDelegate = (__ParetoChart_KeydownEventHandler) Delegate.Remove(this.onKeydownEventDelegate, value);
            }
        }

        /// <summary>
        /// KeyPress follows the Keydown pattern with its own handler and argument types.
        /// </summary>
        public event __ParetoChart_KeyPressEventHandler KeyPressEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onKeyPressEventDelegate = (__ParetoChart_KeyPressEventHandler) Delegate.Combine(this.onKeyPressEventDelegate, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onKeyPressEventDelegate = (__ParetoChart_KeyPressEventHandler) Delegate.Remove(this.onKeyPressEventDelegate, value);
            }
        }

        /// <summary>
        /// KeyUp follows the Keydown pattern with its own handler and argument types.
        /// </summary>
        public event __ParetoChart_KeyUpEventHandler KeyUpEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onKeyUpEventDelegate = (__ParetoChart_KeyUpEventHandler) Delegate.Combine(this.onKeyUpEventDelegate, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onKeyUpEventDelegate = (__ParetoChart_KeyUpEventHandler) Delegate.Remove(this.onKeyUpEventDelegate, value);
            }
        }

        /// <summary>
        /// Calls the control's CopyMeta and returns its bool unchanged. The guard reports
        /// MethodInvoke as the kind of call.
        /// </summary>
        public virtual bool CopyMeta()
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("CopyMeta", ActiveXInvokeKind.MethodInvoke);
            }
            bool bool1 = this.ocx.CopyMeta();
            return bool1;
        }

        /// <summary>
        /// All five ints, including the device-context handle hDC, go to the control unvalidated.
        /// The bool result is the control's own.
        /// </summary>
        public virtual bool PlayMeta(int hDC, int left, int top, int width, int height)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("PlayMeta", ActiveXInvokeKind.MethodInvoke);
            }
            bool bool1 = this.ocx.PlayMeta(hDC, left, top, width, height);
            return bool1;
        }

        /// <summary>
        /// Declared virtual without override, so this hides Control.Refresh. A call through an
        /// AxParetoChart reference reaches the COM control's Refresh, but a call through a Control
        /// reference runs Control.Refresh instead.
        /// </summary>
        public virtual void Refresh()
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("Refresh", ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Refresh();
        }

        /// <summary>
        /// AxHost calls this to hook up COM events. It relies on ocx having been set by
        /// AttachInterfaces. Every exception is swallowed, so if ocx is null or the connection
        /// fails, no event is ever raised and no error is reported.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                // The multicaster receives this control so it has a reference to the wrapper whose
                // events it serves.
                this.eventMulticaster = new AxParetoChartEventMulticaster(this);
                // typeof(__ParetoChart) selects which source interface's connection point to join
                // on the COM object. The resulting cookie is kept so DetachSink can undo it.
                this.cookie = new ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(__ParetoChart));
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// AxHost calls this to stop COM events. Exceptions are swallowed, including the
        /// NullReferenceException raised when cookie is null because CreateSink failed.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                // After Disconnect succeeds, the control stops calling the multicaster, so the
                // Raise methods are no longer reached through it.
                this.cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// AxHost calls this once the COM object exists. GetOcx returns that object, and casting it
        /// to _ParetoChart asks COM for the interface. If the cast throws, the exception is
        /// swallowed and ocx stays null, so every member then throws InvalidActiveXStateException.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                this.ocx = (_ParetoChart)this.GetOcx();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Internal so that code elsewhere in the assembly can fire the event. The null test skips
        /// the call when no handler is attached, and sender is passed through as supplied rather
        /// than replaced with this.
        /// </summary>
        internal void RaiseOnClickEvent(object sender, EventArgs e)
        {
            if (this.onClickEventDelegate != null)
            {
                this.onClickEventDelegate(sender, e);
            }
        }

        /// <summary>
        /// Runs the DblClick handlers, or does nothing when there are none.
        /// </summary>
        internal void RaiseOnDblClick(object sender, EventArgs e)
        {
            if (this.onDblClickDelegate != null)
            {
                this.onDblClickDelegate(sender, e);
            }
        }

        /// <summary>
        /// Passes the control's Keydown argument object on to subscribers unchanged.
        /// </summary>
        internal void RaiseOnKeydownEvent(object sender, __ParetoChart_KeydownEvent e)
        {
            if (this.onKeydownEventDelegate != null)
            {
                this.onKeydownEventDelegate(sender, e);
            }
        }

        /// <summary>
        /// Passes the KeyPress argument object on to subscribers unchanged.
        /// </summary>
        internal void RaiseOnKeyPressEvent(object sender, __ParetoChart_KeyPressEvent e)
        {
            if (this.onKeyPressEventDelegate != null)
            {
                this.onKeyPressEventDelegate(sender, e);
            }
        }

        /// <summary>
        /// Passes the KeyUp argument object on to subscribers unchanged, or does nothing when there
        /// is no handler.
        /// </summary>
        internal void RaiseOnKeyUpEvent(object sender, __ParetoChart_KeyUpEvent e)
        {
            if (this.onKeyUpEventDelegate != null)
            {
                this.onKeyUpEventDelegate(sender, e);
            }
        }
    }
}
