/*
 * Defines event-data classes and matching handler delegates for the key-down, key-press and key-up
 * events of two chart kinds, ParetoChart and CapabilityChart. Each event class only stores the
 * values given to its constructor in public fields. Each delegate pairs a sender object with one
 * of those classes. The two sets have identical shapes but are distinct types, so an instance of
 * one set cannot stand in for the other.
 */
namespace AxsolneRa
{
    using System.Security.Permissions;
    using System.Windows.Forms;
    using Microsoft.VisualBasic.Compatibility.VB6;

    /// <summary>
    /// Holds one key-down notification; its fields stay public and writable, so any handler can
    /// change them after construction.
    /// </summary>
    public class __ParetoChart_KeydownEvent
    {
        /// <summary>
        /// Key code kept as a 16-bit signed value, stored as given without any range check.
        /// </summary>
        public short keyCode;

        public short shift;

        public __ParetoChart_KeydownEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    public class __ParetoChart_KeyPressEvent
    {
        /// <summary>
        /// Character code of the pressed key, stored exactly as passed in.
        /// </summary>
        public short keyAscii;

        public __ParetoChart_KeyPressEvent(short keyAscii)
        {
            this.keyAscii = keyAscii;
        }
    }

    public class __ParetoChart_KeyUpEvent
    {
        public short keyCode;

        public short shift;

        public __ParetoChart_KeyUpEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    /// <summary>
    /// Pairs the sender with the Pareto key-down data; the key-up and key-press delegates below
    /// follow the same two-argument shape.
    /// </summary>
    public delegate void __ParetoChart_KeydownEventHandler(object sender, __ParetoChart_KeydownEvent e);

    public delegate void __ParetoChart_KeyUpEventHandler(object sender, __ParetoChart_KeyUpEvent e);

    public delegate void __ParetoChart_KeyPressEventHandler(object sender, __ParetoChart_KeyPressEvent e);

    /// <summary>
    /// The ControlChart handlers and their event data stand in AxControlChart.cs.
    /// </summary>
    public class __CapabilityChart_KeydownEvent
    {
        public short keyCode;

        public short shift;

        public __CapabilityChart_KeydownEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    public class __CapabilityChart_KeyPressEvent
    {
        public short keyAscii;

        public __CapabilityChart_KeyPressEvent(short keyAscii)
        {
            this.keyAscii = keyAscii;
        }
    }

    public class __CapabilityChart_KeyUpEvent
    {
        public short keyCode;

        public short shift;

        public __CapabilityChart_KeyUpEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    /// <summary>
    /// Although this signature matches the Pareto delegate apart from its event type, the two
    /// delegate types are distinct, so an instance of one cannot be assigned to the other.
    /// </summary>
    public delegate void __CapabilityChart_KeydownEventHandler(object sender, __CapabilityChart_KeydownEvent e);

    public delegate void __CapabilityChart_KeyUpEventHandler(object sender, __CapabilityChart_KeyUpEvent e);

    public delegate void __CapabilityChart_KeyPressEventHandler(object sender, __CapabilityChart_KeyPressEvent e);
}
