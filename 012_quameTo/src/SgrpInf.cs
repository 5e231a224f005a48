/*
 * Declares the interface SgrpInf, which adds nothing to _SgrpInf; CoClass makes new SgrpInf()
 * create an SgrpInfClass through COM.
 */
namespace BelviMex.Interop.quameTo
{
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("6EB2EA09-DC1A-4FEE-ACD2-19EAEB98E2AF")]
    [System.Runtime.InteropServices.CoClassAttribute(typeof(SgrpInfClass))]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public interface SgrpInf : _SgrpInf
    {
    }
}
