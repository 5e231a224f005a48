/*
 * Receives the chart's event callbacks through the __ParetoChart interface and re-raises each one
 * on the owning AxParetoChart, with that wrapper as sender. Key callbacks wrap their by-ref
 * arguments in an event object and copy them back after handlers run.
 */
using System;
using System.Runtime.InteropServices;
namespace AxsolneRa
{

	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class AxParetoChartEventMulticaster : solneRa.__ParetoChart
	{

		/// <summary>
		/// The wrapper that every callback is forwarded to; it is set once in the constructor.
		/// </summary>
		private AxsolneRa.AxParetoChart parent;

		public AxParetoChartEventMulticaster(AxsolneRa.AxParetoChart parent)
		{
			this.parent = parent;
		}
		#region __ParetoChart Members

		public virtual void Click()
		{
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnClickEvent(parent, e);
		}

		public virtual void DblClick()
		{
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnDblClick(parent, e);
		}

		public virtual void Keydown(ref System.Int16 keyCode, ref System.Int16 shift)
		{
			__ParetoChart_KeydownEvent e = new __ParetoChart_KeydownEvent(keyCode, shift);
			parent.RaiseOnKeydownEvent(parent, e);
			// Copying back after raising lets a handler that changes e.keyCode or e.shift alter
			// what the caller receives.
			keyCode = e.keyCode;
			shift = e.shift;
		}

		public virtual void KeyPress(ref System.Int16 keyAscii)
		{
			__ParetoChart_KeyPressEvent e = new __ParetoChart_KeyPressEvent(keyAscii);
			parent.RaiseOnKeyPressEvent(parent, e);
			// A handler can replace the key value, for example with zero, and the caller sees the
			// new value.
			keyAscii = e.keyAscii;
		}

		public virtual void KeyUp(ref System.Int16 keyCode, ref System.Int16 shift)
		{
			__ParetoChart_KeyUpEvent e = new __ParetoChart_KeyUpEvent(keyCode, shift);
			parent.RaiseOnKeyUpEvent(parent, e);
			keyCode = e.keyCode;
			shift = e.shift;
		}
		#endregion
	}
}
