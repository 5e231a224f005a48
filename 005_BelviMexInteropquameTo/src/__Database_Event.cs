using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    // The events of Database (source interface __Database), added and removed through
    // __Database_EventProvider.
    [ComEventInterface(typeof(__Database), typeof(__Database_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface __Database_Event
    {
        event __Database_ConnectedEventHandler Connected;

        event __Database_DisconnectedEventHandler Disconnected;
    }
}
