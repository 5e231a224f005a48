/*
 * Defines seven named codes from 0 to 6. default(EvntInfTypConstants) is Undefined, because
 * Undefined has the value 0.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.InteropServices;
    
    
    [Guid("05965A19-FD33-44CF-B2EA-8228B59EF71E")]
    public enum EvntInfTypConstants {
        Undefined = 0,
        OutOfControl = 1,
        General = 2,
        SamplingViolation = 3,
        SubgroupDisable = 4,
        SubgroupDelete = 5,
        SubgroupEdit = 6,
    }
}
