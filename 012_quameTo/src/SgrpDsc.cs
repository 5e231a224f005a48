/*
 * Declares the interface SgrpDsc, which adds nothing to _SgrpDsc; CoClass makes new SgrpDsc()
 * create an SgrpDscClass through COM.
 */
namespace BelviMex.Interop.quameTo
{
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("2BEF212D-2CD2-4BF8-BC0D-2D106963B399")]
    [System.Runtime.InteropServices.CoClassAttribute(typeof(SgrpDscClass))]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public interface SgrpDsc : _SgrpDsc
    {
    }
}
