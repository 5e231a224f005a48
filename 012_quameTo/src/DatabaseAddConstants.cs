using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// Bit flags meant to be combined with |. NoAutomaticID is 0x20000000 and NoAutomaticDate is
    /// 0x40000000.
    /// </summary>
    [Guid("2CB2E0D5-07B8-44AD-8D1F-9176E310A4E2")]
    public enum DatabaseAddConstants
    {
        // No option: the ID and the dates are set automatically (the default of _DashInf.Add).
        databaseAddConstantsDefault = 0,
        NoAutomaticID = 536870912,
        NoAutomaticDate = 1073741824
    }
}
