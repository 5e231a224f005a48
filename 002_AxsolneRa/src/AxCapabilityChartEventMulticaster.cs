/*
 * Forwards each COM event of the capability chart to the AxCapabilityChart given to the
 * constructor, re-raising it with that parent as sender. Key events wrap their ref arguments in an
 * event object and copy its fields back afterwards.
 */
using System;
using System.Runtime.InteropServices;

namespace AxsolneRa
{
	[ClassInterface(ClassInterfaceType.None)]
	public class AxCapabilityChartEventMulticaster : solneRa.__CapabilityChart
	{
		
		private AxCapabilityChart parent;
		
		public AxCapabilityChartEventMulticaster(AxCapabilityChart parent)
		{
			this.parent = parent;
		}
		
		public virtual void Click()
		{
			EventArgs e = new EventArgs();
			parent.RaiseOnClickEvent(parent, e);
		}
		
		public virtual void DblClick()
		{
			EventArgs e = new EventArgs();
			parent.RaiseOnDblClick(parent, e);
		}
		
		public virtual void Keydown(ref short keyCode, ref short shift)
		{
			// Whatever e holds after the handlers return is written back through the ref
			// parameters, so the caller of Keydown receives any value a handler left there.
			__CapabilityChart_KeydownEvent e = new __CapabilityChart_KeydownEvent(keyCode, shift);
			parent.RaiseOnKeydownEvent(parent, e);
			keyCode = e.keyCode;
			shift = e.shift;
		}
		
		public virtual void KeyPress(ref short keyAscii)
		{
			__CapabilityChart_KeyPressEvent e = new __CapabilityChart_KeyPressEvent(keyAscii);
			parent.RaiseOnKeyPressEvent(parent, e);
			keyAscii = e.keyAscii;
		}
		
		public virtual void KeyUp(ref short keyCode, ref short shift)
		{
			__CapabilityChart_KeyUpEvent e = new __CapabilityChart_KeyUpEvent(keyCode, shift);
			parent.RaiseOnKeyUpEvent(parent, e);
			keyCode = e.keyCode;
			shift = e.shift;
		}
	}
}
