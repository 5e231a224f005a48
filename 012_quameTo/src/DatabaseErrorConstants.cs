/*
 * Read as 32-bit ints, the error codes run from 0x80040001 to 0x80040006, one apart in declaration
 * order. NoDatabaseError, zero, is the only non-negative value.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [Guid("67905DDC-0774-483C-9F50-6617786658CB")]
    public enum DatabaseErrorConstants
    {
        InvalidReference = -2147221503,
        InvalidTask = -2147221502,
        Connected = -2147221501,
        InvalidDB = -2147221500,
        AlreadyConnected = -2147221499,
        NoRecordsFound = -2147221498,
        NoDatabaseError = 0
    }
}
