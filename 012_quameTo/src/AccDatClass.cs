/*
 * Wraps a creatable COM class whose members are all extern InternalCall, so each call and property
 * access is forwarded to the COM object instead of running as .NET code. The methods that take a
 * Database interface and the five Rec navigation methods all return bool. Each value property
 * except Buffer and CountRec is paired with a SQLFlagConstants property whose name adds Flag.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// ComImport with TypeLibType FCanCreate lets new AccDatClass() create the COM object from this
    /// Guid. ClassInterface None generates no extra class interface, so callers reach members only
    /// through _AccDat and AccDat.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), Guid("DF8DCA03-0914-4346-9D7D-492FBA157D7C"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    public class AccDatClass : _AccDat, AccDat
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809372)]
        public virtual extern void Clear();
        /// <summary>
        /// InitializeFlags takes one SQLFlagConstants value, the same type that every Flag property
        /// below uses.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809373)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is marked Optional, so COM-aware callers may leave it out. DB crosses as a COM
        /// interface pointer.
        /// </summary>
        [DispId(1610809374), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809375)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(1610809376), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809377), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809378)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809379)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is marshalled as IDispatch, so the object passed must be reachable from COM
        /// through late binding.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809380)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take another record through the AccDat interface, so any AccDat
        /// implementation can be passed.
        /// </summary>
        [DispId(1610809381), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] AccDat Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809382)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] AccDat Value);
        /// <summary>
        /// GotoRec takes an int index and, like the four navigation methods below, returns bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809383)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809384)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809385)]
        public virtual extern bool NextRec();
        [DispId(1610809386), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809387)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// None of these properties carries a DispId except CountRec below.
        /// </summary>
        public virtual extern SQLFlagConstants AbbrFlag { get; set; }
        public virtual extern int Acc { get; set; }
        public virtual extern SQLFlagConstants AccFlag { get; set; }
        public virtual extern int Acgp { get; set; }
        public virtual extern SQLFlagConstants AcgpFlag { get; set; }
        /// <summary>
        /// Buffer is the only settable value property without a matching Flag property.
        /// </summary>
        public virtual extern int Buffer { get; set; }
        public virtual extern int Cagp { get; set; }
        public virtual extern SQLFlagConstants CagpFlag { get; set; }
        /// <summary>
        /// CountRec is read-only and comes back as a VARIANT (Struct on object), so callers receive
        /// a boxed value whose runtime type the COM side decides and must cast it themselves.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// DateTime values cross the COM boundary as OLE dates, whose range and precision differ
        /// from .NET DateTime.
        /// </summary>
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern double Fctr { get; set; }
        public virtual extern SQLFlagConstants FctrFlag { get; set; }
        /// <summary>
        /// String properties marshal as BSTR on get and set.
        /// </summary>
        public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants TextFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }

}
