/*
 * Declares the interface SgrpCmt, which adds nothing to _SgrpCmt; CoClass makes new SgrpCmt()
 * create an SgrpCmtClass through COM.
 */
namespace BelviMex.Interop.quameTo
{
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("324EF5BA-9072-4ED1-BFCF-81300C8CEB86")]
    [System.Runtime.InteropServices.CoClassAttribute(typeof(SgrpCmtClass))]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public interface SgrpCmt : _SgrpCmt
    {
    }
}
