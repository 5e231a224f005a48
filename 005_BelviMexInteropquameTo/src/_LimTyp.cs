/*
 * Declares a dual COM interface that managed code calls into a registered component. It has
 * sixteen methods and a set of field properties: two setup calls, seven calls that take a
 * Database, two that take another LimTyp, and five navigation calls. Most fields come as a value
 * property plus a matching SQLFlagConstants property. A flag holds one comparison code plus added
 * bits, for example WhereGreater | OrderByAscending = 2 + 256 = 258. Every member is carried out
 * by the component. A failure HRESULT is raised as a COMException rather than returned as false.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    // Declared from the VB copy of this interface (TypeIdentifier) and its coclass.
    [ComImport]
    [Guid("DEFD4C76-8779-4323-865F-B0FB604A6A4E")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _LimTyp
    {
        /// <summary>
        /// Early-bound calls use slot positions in declaration order, after the IDispatch slots.
        /// Inserting, removing or reordering a member here shifts every later slot and routes calls
        /// to the wrong method. The DispIds only steer late-bound calls.
        /// </summary>
        [DispId(1610809368)]
        void Clear();

        [DispId(1610809369)]
        void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Omitting Options sends 0, which is databaseAddConstantsDefault. NoAutomaticID and
        /// NoAutomaticDate are separate bits, so both together are 0x60000000.
        /// </summary>
        [DispId(1610809370)]
        bool Add(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809371)]
        bool AddBuffer(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809372)]
        bool Edit(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809373)]
        bool Delete(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809374)]
        bool DeleteBuffer(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809375)]
        bool Find(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] int Options);

        [DispId(1610809376)]
        bool FillList(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Value crosses as an interface pointer, so any object implementing LimTyp can be passed.
        /// </summary>
        [DispId(1610809377)]
        void UpdateRec(
            [In, MarshalAs(UnmanagedType.Interface)] LimTyp Value);

        [DispId(1610809378)]
        void AddRec(
            [In, MarshalAs(UnmanagedType.Interface)] LimTyp Value);

        [DispId(1610809379)]
        bool GotoRec(
            [In] int Index);

        [DispId(1610809380)]
        bool FirstRec();

        [DispId(1610809381)]
        bool NextRec();

        [DispId(1610809382)]
        bool PrevRec();

        [DispId(1610809383)]
        bool LastRec();

        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }

        SQLFlagConstants AbbrFlag { get; set; }

        int Buffer { get; set; }

        /// <summary>
        /// CountRec crosses as a VARIANT and arrives boxed, so its runtime type is whatever the
        /// component stores. Convert it rather than unboxing straight to int.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }

        DateTime Crtm { get; set; }

        SQLFlagConstants CrtmFlag { get; set; }

        int Dsbl { get; set; }

        SQLFlagConstants DsblFlag { get; set; }

        DateTime Edtm { get; set; }

        SQLFlagConstants EdtmFlag { get; set; }

        double Fctr { get; set; }

        SQLFlagConstants FctrFlag { get; set; }

        [DispId(1745027092)]
        int Ltyp { get; set; }

        [DispId(1745027093)]
        SQLFlagConstants LtypFlag { get; set; }

        /// <summary>
        /// Name and NameFlag take adjacent ids, 1745027086 and 1745027087. Ltyp and LtypFlag
        /// likewise take 1745027092 and 1745027093.
        /// </summary>
        [DispId(1745027086)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1745027087)]
        SQLFlagConstants NameFlag { get; set; }

        int Rfc { get; set; }

        SQLFlagConstants RfcFlag { get; set; }

        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }

        SQLFlagConstants TextFlag { get; set; }

        DateTime Trtm { get; set; }

        SQLFlagConstants TrtmFlag { get; set; }

        int User { get; set; }

        SQLFlagConstants UserFlag { get; set; }
    }
}
