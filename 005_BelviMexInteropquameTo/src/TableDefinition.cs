using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    // Returned by _DatabaseManager.GetTableDefinition. No copy declares its members or its ID
    // and nothing here calls it, so it is declared empty.
    public interface TableDefinition
    {
    }
}
