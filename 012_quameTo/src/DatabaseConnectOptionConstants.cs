/*
 * Two independent bits, resolve (1) and prompt (2); ResolvePrompt is 3, with both set.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [Guid("6AA23D69-7D05-4500-9410-C6D4981B15D2")]
    public enum DatabaseConnectOptionConstants
    {
        NoResolveNoPrompt = 0,
        ResolveNoPrompt = 1,
        PromptNoResolve = 2,
        ResolvePrompt = 3
    }
}
