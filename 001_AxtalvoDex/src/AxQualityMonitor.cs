namespace AxtalvoDex
{
    using System;
    using System.ComponentModel;
    using System.Windows.Forms;

    /// <summary>
    /// Windows Forms host of the quality monitor ActiveX control. The class ID must be the same in
    /// the Clsid attribute and in the base constructor; it is talvoDex.QualityMonitorClass's.
    /// </summary>
    [DefaultEvent("ClickEvent"), DesignTimeVisible(true), AxHost.Clsid("{74c03dc5-d186-42cc-8e11-cb29cb09d199}")]
    public class AxQualityMonitor : AxHost
    {
        /// <summary>
        /// Null until AttachInterfaces has the control's interface; CreateSink connects to it.
        /// </summary>
        private talvoDex._QualityMonitor ocx;

        private AxQualityMonitorEventMulticaster eventMulticaster;

        /// <summary>
        /// Holds the event connection so that DetachSink can undo it.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;

        public event EventHandler TreeItemClick;

        public event __QualityMonitor_DblClickEventHandler DblClick;

        /// <summary>
        /// Named ClickEvent because Control already has a Click event.
        /// </summary>
        public event __QualityMonitor_ClickEventHandler ClickEvent;

        public AxQualityMonitor() : base("74c03dc5-d186-42cc-8e11-cb29cb09d199")
        {
        }

        /// <summary>
        /// Connects the control's event interface to the multicaster. A failure leaves the control
        /// without events.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                this.eventMulticaster = new AxQualityMonitorEventMulticaster(this);
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(talvoDex.__QualityMonitor));
            }
            catch (Exception)
            {
            }
        }

        protected override void DetachSink()
        {
            try
            {
                this.cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }

        protected override void AttachInterfaces()
        {
            try
            {
                this.ocx = (talvoDex._QualityMonitor)this.GetOcx();
            }
            catch (Exception)
            {
            }
        }

        internal void RaiseOnTreeItemClick(object sender, EventArgs e)
        {
            if (this.TreeItemClick != null)
            {
                this.TreeItemClick(sender, e);
            }
        }

        internal void RaiseOnDblClick(object sender, __QualityMonitor_DblClickEvent e)
        {
            if (this.DblClick != null)
            {
                this.DblClick(sender, e);
            }
        }

        internal void RaiseOnClickEvent(object sender, __QualityMonitor_ClickEvent e)
        {
            if (this.ClickEvent != null)
            {
                this.ClickEvent(sender, e);
            }
        }
    }

    public delegate void __QualityMonitor_DblClickEventHandler(object sender, __QualityMonitor_DblClickEvent e);

    public delegate void __QualityMonitor_ClickEventHandler(object sender, __QualityMonitor_ClickEvent e);

    /// <summary>
    /// The process, part and test of the item double-clicked in the monitor.
    /// </summary>
    public class __QualityMonitor_DblClickEvent
    {
        public string process;

        public string part;

        public string test;

        public __QualityMonitor_DblClickEvent(string process, string part, string test)
        {
            this.process = process;
            this.part = part;
            this.test = test;
        }
    }

    /// <summary>
    /// The process, part and test of the item clicked in the monitor.
    /// </summary>
    public class __QualityMonitor_ClickEvent
    {
        public string process;

        public string part;

        public string test;

        public __QualityMonitor_ClickEvent(string process, string part, string test)
        {
            this.process = process;
            this.part = part;
            this.test = test;
        }
    }
}
