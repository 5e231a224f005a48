/*
 * Uses CoClassAttribute to name CacDatClass as the class behind the CacDat interface.
 */
namespace quameTo
{
    [global::System.Runtime.InteropServices.CoClassAttribute(typeof(CacDatClass))]
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public interface CacDat : _CacDat
    {
    }
}
