/*
 * Three COM event sinks relay chart events to .NET delegates. Each sealed class implements its
 * chart's event interface and holds one public delegate field per event, plus an int cookie. When
 * an interface method is called, it invokes the matching delegate if one is set and otherwise
 * returns without doing anything. The key handlers pass their short arguments by ref, so values a
 * handler writes back reach the caller.
 */
namespace solneRa
{
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security.Permissions;

    /// <summary>
    /// FHidden marks the type as hidden in a type library, and ClassInterfaceType.None stops a
    /// class interface being generated, so COM sees the type only through __ParetoChart.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden),
    System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None)]
    public sealed class __ParetoChart_SinkHelper : __ParetoChart
    {
        /// <summary>
        /// Starts at 0. No method in this class reads or writes it, so any other value has to be
        /// stored here from outside.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Each delegate field may hold several combined handlers. Invoking it calls all of them in
        /// order, and null means nothing is subscribed to that event.
        /// </summary>
        public __ParetoChart_ClickEventHandler m_ClickDelegate;

        public __ParetoChart_DblClickEventHandler m_DblClickDelegate;

        public __ParetoChart_KeydownEventHandler m_KeydownDelegate;

        public __ParetoChart_KeyPressEventHandler m_KeyPressDelegate;

        public __ParetoChart_KeyUpEventHandler m_KeyUpDelegate;

        /// <summary>
        /// A null check guards every forwarding method, so an event arriving with no subscriber is
        /// silently dropped rather than throwing NullReferenceException.
        /// </summary>
        public void Click()
        {
            if ((this.m_ClickDelegate != null))
            {
                this.m_ClickDelegate();
                return;
            }
        }

        public void DblClick()
        {
            if ((this.m_DblClickDelegate != null))
            {
                this.m_DblClickDelegate();
                return;
            }
        }

        /// <summary>
        /// Both arguments are passed by ref into the delegate, so a handler that changes a, for
        /// example to 0, changes the caller's variable too.
        /// </summary>
        public void Keydown(ref short a, ref short b)
        {
            if ((this.m_KeydownDelegate != null))
            {
                this.m_KeydownDelegate(ref a, ref b);
                return;
            }
        }

        /// <summary>
        /// Only one short is forwarded here, by ref as in Keydown, so a handler's change to a
        /// reaches the caller.
        /// </summary>
        public void KeyPress(ref short a)
        {
            if ((this.m_KeyPressDelegate != null))
            {
                this.m_KeyPressDelegate(ref a);
                return;
            }
        }

        public void KeyUp(ref short a, ref short b)
        {
            if ((this.m_KeyUpDelegate != null))
            {
                this.m_KeyUpDelegate(ref a, ref b);
                return;
            }
        }

        /// <summary>
        /// Internal, so only code in this assembly can create a sink. The assignments match the
        /// default field values: cookie 0 and every handler null.
        /// </summary>
        internal __ParetoChart_SinkHelper()
            :
                base()
        {
            this.m_dwCookie = 0;
            this.m_ClickDelegate = null;
            this.m_DblClickDelegate = null;
            this.m_KeydownDelegate = null;
            this.m_KeyPressDelegate = null;
            this.m_KeyUpDelegate = null;
        }
    }

    /// <summary>
    /// Same forwarding pattern as the Pareto sink, bound to the __ControlChart event interface and
    /// its own delegate types.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden),
    System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None)]
    public sealed class __ControlChart_SinkHelper : __ControlChart
    {
        public int m_dwCookie;

        public __ControlChart_ClickEventHandler m_ClickDelegate;

        public __ControlChart_DblClickEventHandler m_DblClickDelegate;

        public __ControlChart_KeydownEventHandler m_KeydownDelegate;

        public __ControlChart_KeyPressEventHandler m_KeyPressDelegate;

        public __ControlChart_KeyUpEventHandler m_KeyUpDelegate;

        public void Click()
        {
            if ((this.m_ClickDelegate != null))
            {
                this.m_ClickDelegate();
                return;
            }
        }

        public void DblClick()
        {
            if ((this.m_DblClickDelegate != null))
            {
                this.m_DblClickDelegate();
                return;
            }
        }

        /// <summary>
        /// With several handlers combined, each one sees the values left in a and b by the one
        /// before it, because all of them share the same ref storage.
        /// </summary>
        public void Keydown(ref short a, ref short b)
        {
            if ((this.m_KeydownDelegate != null))
            {
                this.m_KeydownDelegate(ref a, ref b);
                return;
            }
        }

        public void KeyPress(ref short a)
        {
            if ((this.m_KeyPressDelegate != null))
            {
                this.m_KeyPressDelegate(ref a);
                return;
            }
        }

        public void KeyUp(ref short a, ref short b)
        {
            if ((this.m_KeyUpDelegate != null))
            {
                this.m_KeyUpDelegate(ref a, ref b);
                return;
            }
        }

        /// <summary>
        /// Begins with no handlers, so every event is ignored until a delegate field is assigned.
        /// </summary>
        internal __ControlChart_SinkHelper()
            :
                base()
        {
            this.m_dwCookie = 0;
            this.m_ClickDelegate = null;
            this.m_DblClickDelegate = null;
            this.m_KeydownDelegate = null;
            this.m_KeyPressDelegate = null;
            this.m_KeyUpDelegate = null;
        }
    }

    /// <summary>
    /// Third sink of the same shape, serving __CapabilityChart. Its handler types are separate from
    /// the other two charts, so delegates cannot be shared across them.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden),
    System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None)]
    public sealed class __CapabilityChart_SinkHelper : __CapabilityChart
    {
        public int m_dwCookie;

        public __CapabilityChart_ClickEventHandler m_ClickDelegate;

        public __CapabilityChart_DblClickEventHandler m_DblClickDelegate;

        public __CapabilityChart_KeydownEventHandler m_KeydownDelegate;

        public __CapabilityChart_KeyPressEventHandler m_KeyPressDelegate;

        public __CapabilityChart_KeyUpEventHandler m_KeyUpDelegate;

        public void Click()
        {
            if ((this.m_ClickDelegate != null))
            {
                this.m_ClickDelegate();
                return;
            }
        }

        public void DblClick()
        {
            if ((this.m_DblClickDelegate != null))
            {
                this.m_DblClickDelegate();
                return;
            }
        }

        public void Keydown(ref short a, ref short b)
        {
            if ((this.m_KeydownDelegate != null))
            {
                this.m_KeydownDelegate(ref a, ref b);
                return;
            }
        }

        public void KeyPress(ref short a)
        {
            if ((this.m_KeyPressDelegate != null))
            {
                this.m_KeyPressDelegate(ref a);
                return;
            }
        }

        /// <summary>
        /// Matches Keydown: a null field means the key-up is ignored, and otherwise a and b go to
        /// the handler by ref.
        /// </summary>
        public void KeyUp(ref short a, ref short b)
        {
            if ((this.m_KeyUpDelegate != null))
            {
                this.m_KeyUpDelegate(ref a, ref b);
                return;
            }
        }

        internal __CapabilityChart_SinkHelper()
            :
                base()
        {
            this.m_dwCookie = 0;
            this.m_ClickDelegate = null;
            this.m_DblClickDelegate = null;
            this.m_KeydownDelegate = null;
            this.m_KeyPressDelegate = null;
            this.m_KeyUpDelegate = null;
        }
    }
}
