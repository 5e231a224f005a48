/*
 * Receives calls from the COM event source through the __Database interface and forwards each to
 * the delegate the event provider stored. It does nothing when that delegate is null.
 */
namespace BelviMex.Interop.quameTo
{
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class __Database_SinkHelper: __Database
    {
        /// <summary>
        /// Cookie returned by Advise. The provider passes it back to Unadvise to detach this sink.
        /// </summary>
        public int m_dwCookie;
        public  __Database_ConnectedEventHandler m_ConnectedDelegate;
        public  __Database_DisconnectedEventHandler m_DisconnectedDelegate;

        public void Connected()
        {
            if (m_ConnectedDelegate != null)
            {
                m_ConnectedDelegate();
            }
        }

        public void Disconnected()
        {
            if (m_DisconnectedDelegate != null)
            {
                m_DisconnectedDelegate();
            }
        }

        internal __Database_SinkHelper()
        {
            m_dwCookie = 0;
            m_ConnectedDelegate = null;
            m_DisconnectedDelegate = null;
        }
    }
}
