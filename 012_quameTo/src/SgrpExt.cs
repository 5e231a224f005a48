/*
 * Declares the interface SgrpExt, which adds nothing to _SgrpExt; CoClass makes new SgrpExt()
 * create an SgrpExtClass through COM.
 */
namespace BelviMex.Interop.quameTo
{
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("B3D9E49C-2CC8-4758-ACCB-3433C093F325")]
    [System.Runtime.InteropServices.CoClassAttribute(typeof(SgrpExtClass))]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public interface SgrpExt : _SgrpExt
    {
    }
}
