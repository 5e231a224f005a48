/*
 * Wraps the creatable COM object for NccLim records, which has the most properties among these
 * classes. As in the other record classes, every member is extern, and the runtime forwards it to
 * the COM object through _NccLim or NccLim, turning a failing HRESULT into an exception. The
 * methods handle storage against a passed Database and stepping through records, each returning a
 * bool or nothing. Each property carries a value with a SQLFlagConstants twin named with a Flag
 * suffix, except Buffer.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The Guid is the CLSID used to activate this coclass. No class interface is generated, so
    /// callers work through _NccLim and NccLim.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("724b36aa-3cb4-4870-9651-cd87f21bf093")]
    [ClassInterface(ClassInterfaceType.None)]
    public class NccLimClass : _NccLim, NccLim
    {
        /// <summary>
        /// DispIds rise by one from 1610809406 for Clear to 1610809421 for LastRec. A late-bound
        /// call is routed by that number, so it must match the COM object's own table.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809406)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809407)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is [Optional], so callers may leave it out. DB crosses as a COM interface
        /// pointer to the caller's own Database object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809408)]
        public virtual extern bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809409)]
        public virtual extern bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809410)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809411)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809412)]
        public virtual extern bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Unlike Add and AddBuffer, Find types Options as a plain int, so no enum value is
        /// required.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809413)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so the object passed must expose that interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809414)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Takes another NccLim, so one NccLim object can hand its values to another.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809415)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] NccLim Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809416)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] NccLim Value);
        /// <summary>
        /// Index crosses as a 32-bit int with no managed range check.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809417)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809418)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809419)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809420)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809421)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Aflag { get; set; }
        /// <summary>
        /// Aflag is an int value whose SQLFlagConstants state sits in AflagFlag, so the name
        /// carries Flag twice. The same holds for Eflag and EflagFlag.
        /// </summary>
        public virtual extern SQLFlagConstants AflagFlag { get; set; }
        /// <summary>
        /// Buffer is the one property with no Flag twin.
        /// </summary>
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// Crtm, Edtm and Trtm marshal as COM DATE, a double day count, so parts below a
        /// millisecond may be lost.
        /// </summary>
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern int Eflag { get; set; }
        public virtual extern SQLFlagConstants EflagFlag { get; set; }
        public virtual extern double Fctr { get; set; }
        public virtual extern SQLFlagConstants FctrFlag { get; set; }
        public virtual extern int Job { get; set; }
        public virtual extern SQLFlagConstants JobFlag { get; set; }
        public virtual extern int Lot { get; set; }
        public virtual extern SQLFlagConstants LotFlag { get; set; }
        public virtual extern double Lsc { get; set; }
        public virtual extern SQLFlagConstants LscFlag { get; set; }
        public virtual extern int Ltyp { get; set; }
        public virtual extern SQLFlagConstants LtypFlag { get; set; }
        /// <summary>
        /// Mavl, Mavlp, Mavu and Mavup are four separate doubles. This class keeps no relation
        /// between them, so each is read and written on its own.
        /// </summary>
        public virtual extern double Mavl { get; set; }
        public virtual extern SQLFlagConstants MavlFlag { get; set; }
        public virtual extern double Mavlp { get; set; }
        public virtual extern SQLFlagConstants MavlpFlag { get; set; }
        public virtual extern double Mavu { get; set; }
        public virtual extern SQLFlagConstants MavuFlag { get; set; }
        public virtual extern double Mavup { get; set; }
        public virtual extern SQLFlagConstants MavupFlag { get; set; }
        public virtual extern int Nccl { get; set; }
        public virtual extern SQLFlagConstants NcclFlag { get; set; }
        public virtual extern int Part { get; set; }
        public virtual extern SQLFlagConstants PartFlag { get; set; }
        public virtual extern int Prcs { get; set; }
        public virtual extern SQLFlagConstants PrcsFlag { get; set; }
        public virtual extern int Ptrv { get; set; }
        public virtual extern SQLFlagConstants PtrvFlag { get; set; }
        /// <summary>
        /// T1l through T2up are eight double properties in two groups of four, each with its own
        /// Flag. Setting one does not touch the others in this code.
        /// </summary>
        public virtual extern double T1l { get; set; }
        public virtual extern SQLFlagConstants T1lFlag { get; set; }
        public virtual extern double T1lp { get; set; }
        public virtual extern SQLFlagConstants T1lpFlag { get; set; }
        public virtual extern double T1u { get; set; }
        public virtual extern SQLFlagConstants T1uFlag { get; set; }
        public virtual extern double T1up { get; set; }
        public virtual extern SQLFlagConstants T1upFlag { get; set; }
        public virtual extern double T2l { get; set; }
        public virtual extern SQLFlagConstants T2lFlag { get; set; }
        public virtual extern double T2lp { get; set; }
        public virtual extern SQLFlagConstants T2lpFlag { get; set; }
        public virtual extern double T2u { get; set; }
        public virtual extern SQLFlagConstants T2uFlag { get; set; }
        public virtual extern double T2up { get; set; }
        public virtual extern SQLFlagConstants T2upFlag { get; set; }
        public virtual extern int Test { get; set; }
        public virtual extern SQLFlagConstants TestFlag { get; set; }
        /// <summary>
        /// Text is the only string here and crosses as a BSTR, copied on each get and set.
        /// </summary>
        public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants TextFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}
