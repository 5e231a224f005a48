/*
 * Declares runtime callable wrappers through which managed code creates and calls five COM
 * coclasses, each identified by its Guid attribute. Every method and property is an extern stub:
 * the runtime forwards each call to the COM object and marshals arguments as the MarshalAs
 * attributes say, so no behaviour is implemented here. Four record wrappers share one member set
 * for clearing, flag setup, add, edit, delete, find, list filling and record navigation. Each of
 * their data operations takes a Database argument, which DatabaseClass implements. DatabaseClass
 * also exposes Connected and Disconnected events that come from its COM source interface.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// With ComImport and FCanCreate, new DashInfClass() makes the runtime create the COM object
    /// for this Guid instead of running managed construction. ClassInterfaceType.None means no
    /// class interface is generated, so the object is reached only through _DashInf and DashInf.
    /// </summary>
    [Guid("7FD97BBB-FEB9-46F4-86A6-46FFA33DAE91")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    public class DashInfClass : _DashInf, DashInf
    {
        // runtime callable wrapper
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();

        /// <summary>
        /// The SQLFlagConstants value is passed by value as its underlying integer; the COM side
        /// decides what the flags mean.
        /// </summary>
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options is [Optional] with no default, so a C# caller may omit it and the compiler then
        /// passes default(DatabaseAddConstants), which is 0. DB is marshalled as an interface
        /// pointer, so it must be a COM-backed Database such as a DatabaseClass instance.
        /// </summary>
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] DatabaseAddConstants Options);

        /// <summary>
        /// AddBuffer has the same signature as Add but its own DispId. Late-bound callers reach
        /// each method only by DispId, so swapping the two attributes would silently route calls to
        /// the other method.
        /// </summary>
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Unlike the Add overloads, Find takes its Options as a plain int; when omitted it arrives
        /// as 0.
        /// </summary>
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] int Options);

        /// <summary>
        /// ListToFill is typed object but marshalled as IDispatch. Whatever is passed must
        /// therefore be exposable to COM through IDispatch, and the COM side reaches it only by
        /// late binding.
        /// </summary>
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec take another DashInf through its interface, so the argument is a
        /// record object of the same kind, not a Database.
        /// </summary>
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DashInf Value);

        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] DashInf Value);

        /// <summary>
        /// GotoRec and the four navigation calls below report their outcome only through the
        /// returned bool; no position or record is handed back through a parameter.
        /// </summary>
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();

        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();

        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();

        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// DashInfUsrClass has the same members as DashInfClass, but its DispIds start two lower: Clear
    /// is 1610809370 here and 1610809372 there. A DispId is therefore only meaningful together with
    /// the class that declares it.
    /// </summary>
    [Guid("D8743E47-40AD-49D3-9108-CC2632213728")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    public class DashInfUsrClass : _DashInfUsr, DashInfUsr
    {
        // runtime callable wrapper
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();

        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options behaves as in DashInfClass.Add: omitted, it reaches the COM side as 0.
        /// </summary>
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] int Options);

        /// <summary>
        /// ListToFill must be IDispatch-capable here as well, since it is marshalled the same way.
        /// </summary>
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// This UpdateRec and the AddRec below take a DashInfUsr, so they cannot be passed a
        /// DashInf even though both interfaces have the same member names.
        /// </summary>
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DashInfUsr Value);

        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] DashInfUsr Value);

        /// <summary>
        /// The Index is passed as a 32-bit int; how out-of-range values are handled is decided by
        /// the COM side, which signals the outcome through the bool.
        /// </summary>
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();

        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();

        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();

        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// DashOptClass repeats the pattern with its 16 members numbered consecutively from 1610809368
    /// for Clear to 1610809383 for LastRec, with no gaps. A member inserted into the middle would
    /// shift every following DispId.
    /// </summary>
    [Guid("EC2E6A26-1643-4B61-9C8A-D0BA85916486")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    public class DashOptClass : _DashOpt, DashOpt
    {
        // runtime callable wrapper
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();

        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] int Options);

        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec here take a DashOpt record, matching this class's own interface.
        /// </summary>
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DashOpt Value);

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] DashOpt Value);

        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();

        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();

        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();

        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// DashSecuClass follows the same layout, with DispIds running consecutively from 1610809364
    /// for Clear to 1610809379 for LastRec.
    /// </summary>
    [Guid("E4BDBDCC-36EA-4773-9DFC-A04F6F083A73")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    public class DashSecuClass : _DashSecu, DashSecu
    {
        // runtime callable wrapper
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();

        [DispId(1610809365)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Omitting Options passes 0, as in the other Find declarations.
        /// </summary>
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] int Options);

        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// The record arguments here are DashSecu objects.
        /// </summary>
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DashSecu Value);

        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] DashSecu Value);

        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();

        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();

        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// ComSourceInterfaces names the COM event source interface as a list of names, each ended by
    /// \0, with an extra \0 closing the list. Implementing __Database_Event is what gives managed
    /// code the Connected and Disconnected events. HasPrivilege, unlike the other optional
    /// parameters in this file, gives Prompt an explicit default of true.
    /// </summary>
    [Guid("7EB4660A-CADE-41B9-BED3-7856C0967D8F")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("quameTo.__Database\0\0")]
    [ComImport]
    public class DatabaseClass : _Database, Database, __Database_Event
    {
        // runtime callable wrapper
        [DispId(1610809355)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool HasPrivilege(
            [In, MarshalAs(UnmanagedType.IDispatch)] object OwnerForm,
            [In] SecurityPrivilegeTypes Privilege,
            [In] bool Prompt = true);

        /// <summary>
        /// hWnd is a VARIANT passed by reference in both directions, so whatever the COM side
        /// writes into it replaces the caller's variable when the call returns. The result is also
        /// a VARIANT unwrapped to object, so callers must check its runtime type before using it.
        /// </summary>
        [DispId(1610809358)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object Authenticate([In, Out, MarshalAs(UnmanagedType.Struct)] ref object hWnd);

        /// <summary>
        /// Both parameters are optional ints; each one omitted by a C# caller arrives as 0.
        /// </summary>
        [DispId(1610809360)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Connect([In, Optional] int Options, [In, Optional] int hWndOwner);

        [DispId(1610809361)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Disconnect();

        [DispId(1610809365)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void About();

        /// <summary>
        /// The returned DatabaseAccessErrorConstants is whatever the COM object returns. It is not
        /// guaranteed to equal the Value passed in.
        /// </summary>
        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern DatabaseAccessErrorConstants PostErrors([In] DatabaseAccessErrorConstants Value);

        /// <summary>
        /// The result is an IDispatch pointer wrapped as object. Callers get a late-bound object
        /// that they must cast to a known interface or use dynamically; MyNetInf and MyWkstInf
        /// below return their values the same way.
        /// </summary>
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object MyEmplInf();

        /// <summary>
        /// hWnd is [Optional], so it is 0 when left out.
        /// </summary>
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool RFCSet([In] int RFCID, [In, Optional] int hWnd);

        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RFCClear();

        /// <summary>
        /// Reconnect is an optional bool, so omitting it passes false.
        /// </summary>
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool CheckConnection([In, Optional] bool Reconnect);

        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Initialize();

        /// <summary>
        /// This Dispose is an ordinary COM method with its own DispId. Calling it invokes the COM
        /// object's method but does not by itself release this wrapper; the runtime releases the
        /// wrapper on collection or through Marshal.ReleaseComObject.
        /// </summary>
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Dispose();

        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool IsAuthenticated();

        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object MyNetInf();

        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object MyWkstInf();

        // The members of the implemented interfaces that this class did not declare.
        [DispId(1745027080)]
        public virtual extern string DSN { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// IsConnected has only a getter, so the connection state can be read here but never
        /// assigned.
        /// </summary>
        [DispId(1745027082)]
        public virtual extern bool IsConnected { get; }
        /// <summary>
        /// UserName, like DSN above, crosses the boundary as a BSTR in both directions, so a .NET
        /// string is copied into a COM string on set and back on get.
        /// </summary>
        [DispId(1745027078)]
        public virtual extern string UserName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Subscribing with += hooks the handler through __Database_Event. The handler then runs
        /// whenever the COM object fires the matching method of its source interface, and
        /// Disconnected below works the same way.
        /// </summary>
        public virtual extern event __Database_ConnectedEventHandler Connected;
        public virtual extern event __Database_DisconnectedEventHandler Disconnected;
    }

}
