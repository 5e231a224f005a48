/*
 * Declares the dual COM interface for DselKeyChrDef records and holds methods only, no properties.
 * It covers single-record methods that take a Database, a FillList that receives an IDispatch
 * object, and five bool-returning position methods from GotoRec to LastRec. As a ComImport dual
 * interface, its vtable slots follow declaration order after those of IDispatch, so this order
 * must match the COM object's. DispIds, which rise by one from Clear to LastRec, serve
 * IDispatch-based calls.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    // No copy of the type library holds this interface's ID; the Guid is made up.
    [ComImport]
    [Guid("6F4B4D9E-A149-5003-826C-2D43A1FF5F05")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _DselKeyChrDef
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// If a C# caller omits Options, default(DatabaseAddConstants), that is 0, is sent. DB goes
        /// in as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// An omitted Options arrives as the int 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);

        /// <summary>
        /// ListToFill is declared as object but marshaled as an IDispatch pointer, so the object
        /// passed must be reachable through IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Takes the DselKeyChrDef interface, so any object implementing it can be passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] DselKeyChrDef Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        void AddRec([In] [MarshalAs(UnmanagedType.Interface)] DselKeyChrDef Value);

        /// <summary>
        /// Index crosses as a 32-bit int, and the bool result is marshaled from a VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        bool GotoRec([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        bool LastRec();
    }
}
