/*
 * Lists four states, 0 to 3. An unset value, 0, reads as Active.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.InteropServices;
    
    
    [Guid("4AEE8BA3-F0DC-4EE2-B170-F7665D313769")]
    public enum GageInfActvConstants {
        Active = 0,
        Inactive = 1,
        Repair = 2,
        Calibrate = 3,
    }
}
