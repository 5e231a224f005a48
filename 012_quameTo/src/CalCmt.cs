/*
 * Uses CoClassAttribute to name CalCmtClass as the class behind the CalCmt interface.
 */
namespace quameTo
{
    [global::System.Runtime.InteropServices.CoClassAttribute(typeof(CalCmtClass))]
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public interface CalCmt : _CalCmt
    {
    }
}
