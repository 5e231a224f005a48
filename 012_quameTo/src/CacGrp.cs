/*
 * Uses CoClassAttribute to name CacGrpClass as the class behind the CacGrp interface.
 */
namespace quameTo
{
    [global::System.Runtime.InteropServices.CoClassAttribute(typeof(CacGrpClass))]
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public interface CacGrp : _CacGrp
    {
    }
}
