/*
 * Post options sit in the low four bits, where PostAllErrors is 15. Log options sit in the bits
 * from 4096 up, and LogAll (-4096) sets all of those bits.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [Guid("B4BB7A37-B0F5-4371-9D3B-E8CA8C8929D9")]
    public enum DatabaseAccessErrorConstants
    {
        PostNoErrors = 0,
        PostErrorsOnly = 1,
        PostWarningsOnly = 2,
        PostAllErrors = 15,

        LogNoErrors = 0,
        LogErrorsOnly = 4096,
        LogWarningsOnly = 8192,
        LogAll = -4096
    }
}
