/*
 * Runtime-callable wrapper for the job record object. Every member is extern, so each call, get
 * and set goes through the runtime to the COM object behind the class, and the class holds no
 * managed state. Most data fields, such as Job or Name, have a companion Flag property of
 * SQLFlagConstants. Add, AddBuffer, Edit, Delete, DeleteBuffer, Find and FillList take the
 * Database connection as an interface pointer, and GotoRec, FirstRec, NextRec, PrevRec and LastRec
 * each return a bool.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// TypeLibType(2) is TypeLibTypeFlags.FCanCreate, so new on this class activates the COM object
    /// by its class ID.
    /// </summary>
    [ComImport, Guid("2A16F568-C926-4679-B798-FD9DE7FADB31"), TypeLibType(2), ClassInterface(ClassInterfaceType.None)]
    public class JobDatClass : _JobDat, JobDat
    {
        /// <summary>
        /// InternalCall with MethodCodeType.Runtime means no managed body: the runtime dispatches
        /// the call to the COM object and turns a failing HRESULT into an exception.
        /// </summary>
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Clear();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809381)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options is [Optional] with no default, so a C# call that omits it passes 0,
        /// databaseAddConstantsDefault. Passing NoAutomaticID | NoAutomaticDate sends 536870912 +
        /// 1073741824 = 1610612736, with both bits set.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809382)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809384)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809386)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Unlike Add, the options here are a plain int rather than an enum, and an omitted
        /// argument passes 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809387)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);

        /// <summary>
        /// ListToFill is passed as an IDispatch pointer, so the control can reach it only through
        /// late-bound calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809388)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809389)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] JobDat Value);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809390)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] JobDat Value);

        /// <summary>
        /// GotoRec and the four navigation methods after it hand back the control's bool unchanged,
        /// so callers should check it before reading the fields.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809391)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809392)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809393)]
        public virtual extern bool NextRec();

        [DispId(1610809394)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool PrevRec();

        [DispId(1610809395)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// AbbrFlag goes with Abbr, JobFlag with Job, and so on. The pairing exists by name only,
        /// since this class keeps nothing of its own.
        /// </summary>
        public virtual extern SQLFlagConstants AbbrFlag { get; set; }
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// CountRec is read-only and marshaled as a VARIANT (UnmanagedType.Struct), so the getter
        /// returns a boxed value whose type the control chooses, and callers must convert it.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// DateTime fields such as Crtm cross as OLE Automation DATE values, which carry no time
        /// zone or DateTime.Kind.
        /// </summary>
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Fctr is the only double; apart from CountRec, the other data fields are int, string or
        /// DateTime.
        /// </summary>
        [DispId(1745027080)]
        public virtual extern double Fctr { get; set; }
        public virtual extern SQLFlagConstants FctrFlag { get; set; }
        public virtual extern DateTime Fntm { get; set; }
        public virtual extern SQLFlagConstants FntmFlag { get; set; }
        public virtual extern DateTime Hold { get; set; }
        public virtual extern SQLFlagConstants HoldFlag { get; set; }
        [DispId(1745027096)]
        public virtual extern int Jbgp { get; set; }
        public virtual extern SQLFlagConstants JbgpFlag { get; set; }
        [DispId(1745027104)]
        public virtual extern int Job { get; set; }
        [DispId(1745027105)]
        public virtual extern SQLFlagConstants JobFlag { get; set; }
        [DispId(1745027094)]
        public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027095)]
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern int Site { get; set; }
        public virtual extern SQLFlagConstants SiteFlag { get; set; }
        public virtual extern int Stat { get; set; }
        public virtual extern SQLFlagConstants StatFlag { get; set; }
        [DispId(1745027088)]
        public virtual extern DateTime Sttm { get; set; }
        public virtual extern SQLFlagConstants SttmFlag { get; set; }
        /// <summary>
        /// String fields such as Text cross as BSTRs both ways, so setting null reaches the control
        /// as a null BSTR.
        /// </summary>
        public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants TextFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}
