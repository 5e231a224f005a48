/*
 * Gives managed code a typed handle on a COM record object; no member has a managed body, so the
 * runtime forwards every call to the object behind the interface. The calls fall into groups: some
 * reset the object, some act on a Database handed in as an interface pointer, some copy from
 * another CalDat object, and some move between records by index or by step.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// CalDat Interface
    /// </summary>
   [Guid("9f712377-ed05-4467-a444-70d1c28660f5")]
   [TypeLibType(4304)]
   [ComImport()]
    public interface _CalDat
    {
        #region Methods

        /// <summary>
        /// TypeLibType 4304 is the sum of FHidden, FDual, FNonExtensible and FDispatchable, so the
        /// interface can be bound through its vtable. The order of these declarations fixes the
        /// vtable slots, and inserting or moving a member sends every later call to the wrong slot.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809382)]
        void Clear();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809383)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Optional lets a C# caller leave Options out, in which case the enum's zero value is
        /// passed.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809384)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        /// <summary>
        /// PreserveSig is not set, so a failing HRESULT from any of these calls is thrown as a
        /// COMException; false comes back only when the COM method itself returns it.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809385)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809386)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809387)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809388)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809389)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809390)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809391)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] CalDat Value);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809392)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] CalDat Value);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809393)]
        bool GotoRec([In] int Index);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809394)]
        bool FirstRec();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809395)]
        bool NextRec();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809396)]
        bool PrevRec();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809397)]
        bool LastRec();

        #endregion
    }
}
