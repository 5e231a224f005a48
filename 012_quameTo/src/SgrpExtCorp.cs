/*
 * Declares the interface SgrpExtCorp, which adds nothing to _SgrpExtCorp; CoClass makes new
 * SgrpExtCorp() create an SgrpExtCorpClass through COM.
 */
namespace BelviMex.Interop.quameTo
{
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("38A5E29C-2ACA-4EED-ADFE-974CC93EC30C")]
    [System.Runtime.InteropServices.CoClassAttribute(typeof(SgrpExtCorpClass))]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public interface SgrpExtCorp : _SgrpExtCorp
    {
    }
}
