/*
 * Uses CoClassAttribute to name AreaInfClass as the class behind the AreaInf interface.
 */
namespace quameTo
{
    [global::System.Runtime.InteropServices.CoClassAttribute(typeof(AreaInfClass))]
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public interface AreaInf : _AreaInf
    {
    }
}
