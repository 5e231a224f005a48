/*
 * Declares a single option, FindOptions_Distinct, with the value 16.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.InteropServices;
    
    
    [Guid("F18A7537-24B8-422A-B0D5-AF2A6C2982A2")]
    public enum FindOptions {
        FindOptions_Distinct = 16,
    }
}
