// Stand-in for the quameTo database component (COM server and its SQL database): the Database
// class (`New Database`, COM class DatabaseClass), the connection to one ODBC data source.
// Connect succeeds for a data source that the stand-in's odbc.ini lists (see DataSourceStore)
// and fails for any other.
using System;
using System.Globalization;
using System.Linq;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [ComVisible(true), ClassInterface(ClassInterfaceType.None)]
    public class DatabaseStandIn : Database
    {
        private static readonly DateTime AuthenticationEpoch = new DateTime(1980, 1, 1);
        private const int AuthenticationToleranceMinutes = 24 * 60;

        private DatabaseAccessErrorConstants postErrors;
        private bool authenticated;
        private bool connected;

        public DatabaseStandIn()
        {
            DSN = "";
            UserName = "";
        }

        public event __Database_ConnectedEventHandler Connected;
        public event __Database_DisconnectedEventHandler Disconnected;

        public string DSN { get; set; }

        public string UserName { get; set; }

        public bool IsConnected
        {
            get { return connected; }
        }

        internal DataSourceStore Store { get; private set; }

        /// <summary>
        /// Takes the caller's clock as whole minutes since 1980-01-01 (local time); a value that is
        /// not a number of minutes within a day of this machine's clock is refused. A UserName that
        /// the DSN's section in odbc.ini does not list (when it lists Users) is refused with False.
        /// </summary>
        public object Authenticate(ref object hWnd)
        {
            double minutes;
            if (hWnd == null || !double.TryParse(Convert.ToString(hWnd, CultureInfo.InvariantCulture), NumberStyles.Float, CultureInfo.InvariantCulture, out minutes))
                throw new COMException("Authenticate expects the minutes since 1980-01-01.");
            double now = (DateTime.Now - AuthenticationEpoch).TotalMinutes;
            if (Math.Abs(now - minutes) > AuthenticationToleranceMinutes)
                throw new COMException("Authentication refused: the caller's time does not match.");
            var users = DataSourceStore.Users(DSN);
            if (users != null && !users.Contains(UserName ?? "", StringComparer.OrdinalIgnoreCase))
                return false;
            authenticated = true;
            return true;
        }

        public bool IsAuthenticated()
        {
            return authenticated;
        }

        /// <summary>Sets how errors are reported and returns the setting it replaces.</summary>
        public DatabaseAccessErrorConstants PostErrors(DatabaseAccessErrorConstants Value)
        {
            DatabaseAccessErrorConstants previous = postErrors;
            postErrors = Value;
            return previous;
        }

        public bool Connect(int Options, int hWndOwner)
        {
            DataSourceStore store = DataSourceStore.Open(DSN);
            if (store == null) return false;
            Store = store;
            connected = true;
            Connected?.Invoke();
            return true;
        }

        /// <summary>Whether the data source can still be reached; with Reconnect, connects again when it can.</summary>
        public bool CheckConnection(bool Reconnect)
        {
            if (connected && Store.IsReachable) return true;
            if (connected) Disconnect();
            return Reconnect && Connect(0, 0);
        }

        public bool Disconnect()
        {
            bool was = connected;
            connected = false;
            Store = null;
            if (was) Disconnected?.Invoke();
            return true;
        }

        /// <summary>The employee record of the signed-in user (EmplInf whose Epid is UserName), or Nothing.</summary>
        public object MyEmplInf()
        {
            var record = new EmplInfStandIn();
            record.Epid = UserName;
            record.EpidFlag = SQLFlagConstants.WhereEqual;
            return record.Find(this, 0) ? record : null;
        }

        /// <summary>The record of this workstation (WkstInf whose Name is the machine name), or Nothing.</summary>
        public object MyWkstInf()
        {
            var record = new WkstInfStandIn();
            record.Name = Environment.MachineName;
            record.NameFlag = SQLFlagConstants.WhereEqual;
            return record.Find(this, 0) ? record : null;
        }

        /// <summary>The network record of this workstation (NetInf of its WkstInf.Net), or Nothing.</summary>
        public object MyNetInf()
        {
            var workstation = MyWkstInf() as WkstInfStandIn;
            if (workstation == null) return null;
            var record = new NetInfStandIn();
            record.Net = workstation.Net;
            record.NetFlag = SQLFlagConstants.WhereEqual;
            return record.Find(this, 0) ? record : null;
        }

        public bool HasPrivilege(object OwnerForm, SecurityPrivilegeTypes Privilege, bool Prompt)
        {
            throw NotCalled("HasPrivilege");
        }

        public void About()
        {
            throw NotCalled("About");
        }

        public bool RFCSet(int RFCID, int hWnd)
        {
            throw NotCalled("RFCSet");
        }

        public void RFCClear()
        {
            throw NotCalled("RFCClear");
        }

        public void Initialize()
        {
            throw NotCalled("Initialize");
        }

        public void Dispose()
        {
            Disconnect();
        }

        private static NotSupportedException NotCalled(string member)
        {
            return new NotSupportedException("Database." + member + " is not part of the quameTo stand-in.");
        }
    }
}
